Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' The SAP 2005 worksheet (9.83). Reads the full SAP2005Data record and fills the results
    ''' record section by section: dimensions (1-6), ventilation (7-23b), heat losses (24-38),
    ''' water heating (39-54), internal and solar gains (55-70), mean internal temperature (71-78),
    ''' degree-days and space heating requirement (79-81), energy, costs and SAP rating (82-100),
    ''' then CO2 and primary energy (101-120) through CalculateSAP_CO2. The connection is opened
    ''' here because CalculateRDSAP2005 closes it before the call.
    ''' </summary>
    Public Function CalculateSAP2005(ByRef pData As SAP2005Data, ByRef pCalculations As PhaseOutputs, ByVal fShowErrorMessage As Boolean) As Boolean
        ' Every run fills a fresh PhaseOutputs record. FinishSAP2005 hands it back through
        ' pCalculations on every exit, including the early error exits, so the caller's record is
        ' replaced even when the calculation fails.
        Dim C As New PhaseOutputs
        Dim CO2 As New CO2Record
        Dim fOK As Boolean = True
        Dim dblTFA, dblVolume As Double
        ' The lookups put numbers into their filters as text; the invariant culture gives them a
        ' "." decimal separator whatever the machine's regional settings.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is swapped before any lookup runs. The Finally block below puts it back on
        ' every path, including each early Return through FinishSAP2005.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        Try

        C.PropertyCode = pCalculations.PropertyCode
        C.EnergyCode = pCalculations.EnergyCode
        ' GetFuelUnitPrice reads the table name from this shared field. That function can only be
        ' used after this assignment.
        strTableNameFuelPrices = "983 RdSAP2005-SAP - Fuel Prices"
        intCalculationCounter += 1
        ' AddWindow clears this shared flag when a solar flux lookup fails. It has to be reset at
        ' the start of each run so that an earlier failure does not stop this one.
        fOkToContinue = True
        sqlOpenConnection()

        '1. Overall dwelling dimensions: (1a-4a) floor areas, (1b-4b) volumes, (5) TFA, (6) volume
        C.dblField0a = pData.BasementFloorArea : C.dblField0b = pData.BasementFloorArea * pData.BasementFloorHeight
        ' Each storey's volume is its floor area times its height. For example, a 50 m2 ground
        ' floor with a 2.5 m height gives 125 m3. Storeys left at zero add nothing to either
        ' total.
        C.dblField1a = pData.GroundFloorArea : C.dblField1b = pData.GroundFloorArea * pData.GroundFloorHeight
        C.dblField1a_2 = pData.GroundFloor2Area : C.dblField1b_2 = pData.GroundFloor2Area * pData.GroundFloor2Height
        C.dblField2a = pData.FirstFloorArea : C.dblField2b = pData.FirstFloorArea * pData.FirstFloorHeight
        C.dblField3a = pData.SecondFloorArea : C.dblField3b = pData.SecondFloorArea * pData.SecondFloorHeight
        C.dblField4a = pData.ThirdFloorArea : C.dblField4b = pData.ThirdFloorArea * pData.ThirdFloorHeight
        C.dblField4a_4 = pData.FourthFloorArea : C.dblField4b_4 = pData.FourthFloorArea * pData.FourthFloorHeight
        C.dblField4a_5 = pData.FifthFloorArea : C.dblField4b_5 = pData.FifthFloorArea * pData.FifthFloorHeight
        C.dblField4a_6 = pData.SixthFloorArea : C.dblField4b_6 = pData.SixthFloorArea * pData.SixthFloorHeight
        C.dblField4a_7 = pData.SeventhFloorArea : C.dblField4b_7 = pData.SeventhFloorArea * pData.SeventhFloorHeight
        C.dblField4a_R = pData.RoofFloorArea : C.dblField4b_R = pData.RoofFloorArea * pData.RoofFloorHeight
        C.dblField1a_Extension = pData.GroundFloorAreaExtension : C.dblField1b_Extension = pData.GroundFloorAreaExtension * pData.GroundFloorHeightExtension
        C.dblField2a_Extension = pData.FirstFloorAreaExtension : C.dblField2b_Extension = pData.FirstFloorAreaExtension * pData.FirstFloorHeightExtension
        C.dblField3a_Extension = pData.SecondFloorAreaExtension : C.dblField3b_Extension = pData.SecondFloorAreaExtension * pData.SecondFloorHeightExtension
        C.dblField4a_Extension = pData.ThirdFloorAreaExtension : C.dblField4b_Extension = pData.ThirdFloorAreaExtension * pData.ThirdFloorHeightExtension
        C.dblField4a_4Extension = pData.FourthFloorAreaExtension : C.dblField4b_4Extension = pData.FourthFloorAreaExtension * pData.FourthFloorHeightExtension
        C.dblField4a_5Extension = pData.FifthFloorAreaExtension : C.dblField4b_5Extension = pData.FifthFloorAreaExtension * pData.FifthFloorHeightExtension
        C.dblField4a_6Extension = pData.SixthFloorAreaExtension : C.dblField4b_6Extension = pData.SixthFloorAreaExtension * pData.SixthFloorHeightExtension
        C.dblField4a_7Extension = pData.SeventhFloorAreaExtension : C.dblField4b_7Extension = pData.SeventhFloorAreaExtension * pData.SeventhFloorHeightExtension
        C.dblField4a_RExtension = pData.RoofFloorAreaExtension : C.dblField4b_RExtension = pData.RoofFloorAreaExtension * pData.RoofFloorHeightExtension
        C.dblField1a_Extension2 = pData.GroundFloorAreaExtension2 : C.dblField1b_Extension2 = pData.GroundFloorAreaExtension2 * pData.GroundFloorHeightExtension2
        C.dblField2a_Extension2 = pData.FirstFloorAreaExtension2 : C.dblField2b_Extension2 = pData.FirstFloorAreaExtension2 * pData.FirstFloorHeightExtension2
        C.dblField3a_Extension2 = pData.SecondFloorAreaExtension2 : C.dblField3b_Extension2 = pData.SecondFloorAreaExtension2 * pData.SecondFloorHeightExtension2
        C.dblField4a_Extension2 = pData.ThirdFloorAreaExtension2 : C.dblField4b_Extension2 = pData.ThirdFloorAreaExtension2 * pData.ThirdFloorHeightExtension2
        C.dblField4a_4Extension2 = pData.FourthFloorAreaExtension2 : C.dblField4b_4Extension2 = pData.FourthFloorAreaExtension2 * pData.FourthFloorHeightExtension2
        C.dblField4a_5Extension2 = pData.FifthFloorAreaExtension2 : C.dblField4b_5Extension2 = pData.FifthFloorAreaExtension2 * pData.FifthFloorHeightExtension2
        C.dblField4a_6Extension2 = pData.SixthFloorAreaExtension2 : C.dblField4b_6Extension2 = pData.SixthFloorAreaExtension2 * pData.SixthFloorHeightExtension2
        C.dblField4a_7Extension2 = pData.SeventhFloorAreaExtension2 : C.dblField4b_7Extension2 = pData.SeventhFloorAreaExtension2 * pData.SeventhFloorHeightExtension2
        C.dblField4a_RExtension2 = pData.RoofFloorAreaExtension2 : C.dblField4b_RExtension2 = pData.RoofFloorAreaExtension2 * pData.RoofFloorHeightExtension2
        ' A conservatory that is not thermally separated is part of the dwelling.
        If Not pData.SeparatedConservatoryPresent Then
            ' If the conservatory is separated, its fields keep the zero of the new record, so it
            ' adds nothing to the floor area or the volume.
            C.dblField1a_C = pData.ConservatoryFloorArea : C.dblField1b_C = pData.ConservatoryFloorArea * pData.ConservatoryFloorHeight
        End If
        ' The total floor area takes in the basement, every storey of the main part and both
        ' extensions, and an unseparated conservatory. This total is the divisor for the heat loss
        ' parameter, lighting and living-area fraction below.
        dblTFA = C.dblField0a + C.dblField1a + C.dblField1a_2 + C.dblField2a + C.dblField3a + C.dblField4a + C.dblField4a_4 + C.dblField4a_5 + C.dblField4a_6 + C.dblField4a_7 + C.dblField4a_R _
            + C.dblField1a_Extension + C.dblField2a_Extension + C.dblField3a_Extension + C.dblField4a_Extension + C.dblField4a_4Extension + C.dblField4a_5Extension + C.dblField4a_6Extension + C.dblField4a_7Extension + C.dblField4a_RExtension _
            + C.dblField1a_Extension2 + C.dblField2a_Extension2 + C.dblField3a_Extension2 + C.dblField4a_Extension2 + C.dblField4a_4Extension2 + C.dblField4a_5Extension2 + C.dblField4a_6Extension2 + C.dblField4a_7Extension2 + C.dblField4a_RExtension2 + C.dblField1a_C
        dblVolume = C.dblField0b + C.dblField1b + C.dblField1b_2 + C.dblField2b + C.dblField3b + C.dblField4b + C.dblField4b_4 + C.dblField4b_5 + C.dblField4b_6 + C.dblField4b_7 + C.dblField4b_R _
            + C.dblField1b_Extension + C.dblField2b_Extension + C.dblField3b_Extension + C.dblField4b_Extension + C.dblField4b_4Extension + C.dblField4b_5Extension + C.dblField4b_6Extension + C.dblField4b_7Extension + C.dblField4b_RExtension _
            + C.dblField1b_Extension2 + C.dblField2b_Extension2 + C.dblField3b_Extension2 + C.dblField4b_Extension2 + C.dblField4b_4Extension2 + C.dblField4b_5Extension2 + C.dblField4b_6Extension2 + C.dblField4b_7Extension2 + C.dblField4b_RExtension2 + C.dblField1b_C
        C.dblField5 = dblTFA
        C.dblField6 = dblVolume
        ' Both totals are later used as divisors, for the air change rate, the heat loss
        ' parameter, the glazing ratio and the living fraction. A zero or negative value stops the
        ' run here and reports an error on page 1.
        If dblTFA <= 0 Or dblVolume <= 0 Then
            strErrorMessage = "Total floor area and dwelling volume must be greater than zero"
            strErrorFieldName = "GroundFloorArea"
            strErrorValue = "Total floor area = " & CStr(dblTFA)
            lngErrorPageIndex = 1
            Return FinishSAP2005(pCalculations, C, False, fShowErrorMessage)
        End If

        '2. Ventilation rate
        C.intField7 = pData.NoOfChimneys
        C.intField8 = pData.NoOfFlues
        C.intField9 = pData.NoOfFansVents
        C.intField9a = pData.NoOfGasFires
        ' Openings are counted in m3/h: 40 for each chimney, 20 for each flue, 10 for each fan or
        ' vent and 40 for each gas fire. For example, one chimney and two fans give 60; divided by
        ' a 200 m3 volume, that is 0.3 air changes per hour.
        C.dblField10a = 40 * C.intField7 + 20 * C.intField8 + 10 * C.intField9 + 40 * C.intField9a
        C.dblField10 = C.dblField10a / dblVolume
        If pData.PressureTestPresent Or pData.PressureTestAssumed Then
            ' Infiltration from an air permeability (m3/h.m2 at 50 Pa): q50 / 20 plus the openings.
            Dim dblQ50 As Double = pData.PressureTestLeakageRate
            ' When both flags are set, the assumed leakage rate takes the place of the measured
            ' one.
            If pData.PressureTestAssumed Then dblQ50 = pData.PressureTestAssumedLeakageRate
            ' For example, q50 = 10 gives 0.5 air changes per hour, to which the openings are
            ' added. In this branch the storey, structure, floor, lobby and draught-stripping
            ' terms are not used.
            C.dblField19 = dblQ50 / 20.0
            C.dblField18 = C.dblField19 + C.dblField10
        Else
            C.intField11 = pData.NoOfStoreys
            ' Each storey above the first adds 0.1; three storeys give 0.2. A single storey adds
            ' nothing.
            C.dblField12 = If(C.intField11 > 1, (C.intField11 - 1) * 0.1, 0.0)
            C.dblField13 = If(pData.WallStructure = "Masonry", 0.35, 0.25)
            ' Without a wooden floor, (14) keeps the zero of the new record.
            If pData.WoodenFloorPresent Then C.dblField14 = If(pData.WoodenFloorSealed, 0.1, 0.2)
            C.dblField15 = If(pData.DraughtLobbyPresent, 0.0, 0.05)
            C.intField16 = pData.PercentDraughtStripped
            ' Draught stripping lowers the window infiltration term from 0.25 for none, through
            ' 0.15 at 50 per cent, to 0.05 at 100 per cent.
            C.dblField17 = 0.25 - 0.2 * C.intField16 / 100.0
            C.dblField18 = C.dblField10 + C.dblField12 + C.dblField13 + C.dblField14 + C.dblField15 + C.dblField17
        End If
        C.dblField20 = pData.NoOfShelteredSides
        ' Each sheltered side takes 7.5 per cent off. Two sides give a factor of 0.85, so an
        ' infiltration of 0.8 becomes 0.68.
        C.dblField21 = 1 - 0.075 * C.dblField20
        C.dblField22 = C.dblField18 * C.dblField21
        If IsMVHR(pData.VentilationType) Then
            ' Balanced with heat recovery: (22) + 0.5 x (1 - efficiency)
            C.dblField22a = If(pData.MVHRKnown, pData.MVHRValue, 66.0)
            ' If the heat recovery efficiency is unknown, 66 per cent is used. For example, (22) =
            ' 0.4 gives 0.4 + 0.5 × 0.34 = 0.57.
            C.dblField23 = C.dblField22 + 0.5 * (1 - C.dblField22a / 100.0)
        ElseIf IsMEVbalanced(pData.VentilationType) Then
            C.dblField23 = C.dblField22 + 0.5
        ElseIf IsMEVunbalanced(pData.VentilationType) Then
            ' Below 0.25 the rate is raised to a flat 0.5. Otherwise 0.25 is added, so 0.4 becomes
            ' 0.65.
            C.dblField23 = If(C.dblField22 < 0.25, 0.5, C.dblField22 + 0.25)
        Else
            ' Natural ventilation or positive input from the loft
            C.dblField23 = If(C.dblField22 >= 1, C.dblField22, 0.5 + C.dblField22 ^ 2 * 0.5)
        End If

        '3. Heat losses and heat loss parameter
        Dim dblArea As Double = 0
        ' Each door adds its area to (24) and its area times U-value to (25). DoorUValue supplies
        ' a glazing-table value when the door has none of its own.
        AddElement(C.dblField24, C.dblField25, pData.DoorType1Area, DoorUValue(pData.DoorType1UValue, pData.DoorType1Area, pData.DoorType1Construction, pData.DoorType1Frame, pData.DoorType1AirGap, pData.DoorType1Coating, pData.DoorType1HalfGlazed))
        AddElement(C.dblField24, C.dblField25, pData.DoorType2Area, DoorUValue(pData.DoorType2UValue, pData.DoorType2Area, pData.DoorType2Construction, pData.DoorType2Frame, pData.DoorType2AirGap, pData.DoorType2Coating, pData.DoorType2HalfGlazed))
        AddElement(C.dblField24, C.dblField25, pData.DoorType3Area, DoorUValue(pData.DoorType3UValue, pData.DoorType3Area, pData.DoorType3Construction, pData.DoorType3Frame, pData.DoorType3AirGap, pData.DoorType3Coating, pData.DoorType3HalfGlazed))
        ' The guard keeps a dwelling with no doors from dividing by zero. Its average then stays
        ' 0.
        If C.dblField24 > 0 Then C.dblDoorsAverageUValue = C.dblField25 / C.dblField24
        ' AddWindow is called for all thirteen window types and both rooflights. Window type 13 is
        ' always treated as vertical and the two rooflights always as rooflights. The other types
        ' follow their own rooflight flag.
        AddWindow(pData, C, pData.WindowType1Orientation, pData.WindowType1Construction, pData.WindowType1Frame, pData.WindowType1AirGap, pData.WindowType1Coating, pData.WindowType1Area, pData.WindowType1UValue, pData.WindowType1SolarTransmittanceFactor, pData.WindowType1Source, pData._WindowType1Rooflight)
        AddWindow(pData, C, pData.WindowType2Orientation, pData.WindowType2Construction, pData.WindowType2Frame, pData.WindowType2AirGap, pData.WindowType2Coating, pData.WindowType2Area, pData.WindowType2UValue, pData.WindowType2SolarTransmittanceFactor, pData.WindowType2Source, pData._WindowType2Rooflight)
        AddWindow(pData, C, pData.WindowType3Orientation, pData.WindowType3Construction, pData.WindowType3Frame, pData.WindowType3AirGap, pData.WindowType3Coating, pData.WindowType3Area, pData.WindowType3UValue, pData.WindowType3SolarTransmittanceFactor, pData.WindowType3Source, pData._WindowType3Rooflight)
        AddWindow(pData, C, pData.WindowType4Orientation, pData.WindowType4Construction, pData.WindowType4Frame, pData.WindowType4AirGap, pData.WindowType4Coating, pData.WindowType4Area, pData.WindowType4UValue, pData.WindowType4SolarTransmittanceFactor, pData.WindowType4Source, pData._WindowType4Rooflight)
        AddWindow(pData, C, pData.WindowType5Orientation, pData.WindowType5Construction, pData.WindowType5Frame, pData.WindowType5AirGap, pData.WindowType5Coating, pData.WindowType5Area, pData.WindowType5UValue, pData.WindowType5SolarTransmittanceFactor, pData.WindowType5Source, pData._WindowType5Rooflight)
        AddWindow(pData, C, pData.WindowType6Orientation, pData.WindowType6Construction, pData.WindowType6Frame, pData.WindowType6AirGap, pData.WindowType6Coating, pData.WindowType6Area, pData.WindowType6UValue, pData.WindowType6SolarTransmittanceFactor, pData.WindowType6Source, pData._WindowType6Rooflight)
        AddWindow(pData, C, pData.WindowType7Orientation, pData.WindowType7Construction, pData.WindowType7Frame, pData.WindowType7AirGap, pData.WindowType7Coating, pData.WindowType7Area, pData.WindowType7UValue, pData.WindowType7SolarTransmittanceFactor, pData.WindowType7Source, pData._WindowType7Rooflight)
        AddWindow(pData, C, pData.WindowType8Orientation, pData.WindowType8Construction, pData.WindowType8Frame, pData.WindowType8AirGap, pData.WindowType8Coating, pData.WindowType8Area, pData.WindowType8UValue, pData.WindowType8SolarTransmittanceFactor, pData.WindowType8Source, pData._WindowType8Rooflight)
        AddWindow(pData, C, pData.WindowType9Orientation, pData.WindowType9Construction, pData.WindowType9Frame, pData.WindowType9AirGap, pData.WindowType9Coating, pData.WindowType9Area, pData.WindowType9UValue, pData.WindowType9SolarTransmittanceFactor, pData.WindowType9Source, pData._WindowType9Rooflight)
        AddWindow(pData, C, pData.WindowType10Orientation, pData.WindowType10Construction, pData.WindowType10Frame, pData.WindowType10AirGap, pData.WindowType10Coating, pData.WindowType10Area, pData.WindowType10UValue, pData.WindowType10SolarTransmittanceFactor, pData.WindowType10Source, pData._WindowType10Rooflight)
        AddWindow(pData, C, pData.WindowType11Orientation, pData.WindowType11Construction, pData.WindowType11Frame, pData.WindowType11AirGap, pData.WindowType11Coating, pData.WindowType11Area, pData.WindowType11UValue, pData.WindowType11SolarTransmittanceFactor, pData.WindowType11Source, pData._WindowType11Rooflight)
        AddWindow(pData, C, pData.WindowType12Orientation, pData.WindowType12Construction, pData.WindowType12Frame, pData.WindowType12AirGap, pData.WindowType12Coating, pData.WindowType12Area, pData.WindowType12UValue, pData.WindowType12SolarTransmittanceFactor, pData.WindowType12Source, pData._WindowType12Rooflight)
        AddWindow(pData, C, pData.WindowType13Orientation, pData.WindowType13Construction, pData.WindowType13Frame, pData.WindowType13AirGap, pData.WindowType13Coating, pData.WindowType13Area, pData.WindowType13UValue, pData.WindowType13SolarTransmittanceFactor, pData.WindowType13Source, False)
        AddWindow(pData, C, pData.RooflightOrientation, pData.RooflightConstruction, pData.RooflightFrame, pData.RooflightAirGap, pData.RooflightCoating, pData.RoofLightArea, pData.RoofLightUValue, pData.RooflightSolarTransmittanceFactor, pData.RooflightSource, True)
        AddWindow(pData, C, pData.Rooflight2Orientation, pData.Rooflight2Construction, pData.Rooflight2Frame, pData.Rooflight2AirGap, pData.Rooflight2Coating, pData.Rooflight2Area, pData.Rooflight2UValue, pData.Rooflight2SolarTransmittanceFactor, pData.Rooflight2Source, True)
        ' The average covers vertical windows only, because AddWindow keeps rooflight area and
        ' loss apart in (27a) and (27b).
        If C.dblField26 > 0 Then C.dblWindowsAverageUValue = C.dblField27 / C.dblField26
        ' This check comes after every window has been added, so a failed solar flux lookup on any
        ' one of them stops the run at this point.
        If Not fOkToContinue Then Return FinishSAP2005(pCalculations, C, False, fShowErrorMessage)

        ' Floors: (28) ground floor, (28_0) basement floor, (28_2) second ground floor, (28_3)
        ' exposed floor, (28_Extension/2) extension ground floors
        dblArea = C.dblField24 + C.dblField26 + C.dblField27a
        ' FloorUValue writes a computed U-value back into pData when none was given, and the loss
        ' products below then read it. The non-short-circuit And means all three floors are worked
        ' out even if an earlier one fails.
        fOK = FloorUValue(pData.GroundFloorUValue, pData.GroundFloorInsulationType, pData.GroundFloorInsulationThickness, pData.GroundFloorArea, pData.GroundFloorPerimeter, pData.WoodenFloorPresent) _
            And FloorUValue(pData.GroundFloorUValueExtension, pData.GroundFloorInsulationTypeExtension, pData.GroundFloorInsulationThicknessExtension, pData.GroundFloorAreaExtension, pData.GroundFloorPerimeterExtension, pData.WoodenFloorPresent) _
            And FloorUValue(pData.GroundFloorUValueExtension2, pData.GroundFloorInsulationTypeExtension2, pData.GroundFloorInsulationThicknessExtension2, pData.GroundFloorAreaExtension2, pData.GroundFloorPerimeterExtension2, pData.WoodenFloorPresent)
        If Not fOK Then Return FinishSAP2005(pCalculations, C, False, fShowErrorMessage)
        C.dblField28 = pData.GroundFloorArea * pData.GroundFloorUValue
        C.dblField28_0 = pData.BasementFloorArea * pData.BasementFloorUValue
        C.dblField28_2 = pData.GroundFloor2Area * pData.GroundFloor2UValue
        C.dblField28_3 = pData.ExposedFloorArea * pData.ExposedFloorUValue
        C.dblField28_Extension = pData.GroundFloorAreaExtension * pData.GroundFloorUValueExtension
        C.dblField28_Extension2 = pData.GroundFloorAreaExtension2 * pData.GroundFloorUValueExtension2
        ' The floor areas count toward the external area even when their U-value is zero, for
        ' example a floor with no heat loss.
        dblArea += pData.GroundFloorArea + pData.BasementFloorArea + pData.GroundFloor2Area + pData.ExposedFloorArea + pData.GroundFloorAreaExtension + pData.GroundFloorAreaExtension2
        ' Walls: (29) and (29a-29e) wall types 1-6, (29_0) basement wall
        C.dblField29 = pData.WallType1Area * pData.WallType1UValue
        C.dblField29a = pData.WallType2Area * pData.WallType2UValue
        C.dblField29b = pData.WallType3Area * pData.WallType3UValue
        C.dblField29c = pData.WallType4Area * pData.WallType4UValue
        C.dblField29d = pData.WallType5Area * pData.WallType5UValue
        C.dblField29e = pData.WallType6Area * pData.WallType6UValue
        C.dblField29_0 = pData.BasementWallArea * pData.BasementWallUValue
        ' The basement wall is kept out of this sum, so the average wall U-value covers wall types
        ' 1 to 6 only. The basement wall area is still added to the external area.
        Dim dblWallArea As Double = pData.WallType1Area + pData.WallType2Area + pData.WallType3Area + pData.WallType4Area + pData.WallType5Area + pData.WallType6Area
        If dblWallArea > 0 Then C.dblWallsAverageUValue = (C.dblField29 + C.dblField29a + C.dblField29b + C.dblField29c + C.dblField29d + C.dblField29e) / dblWallArea
        dblArea += dblWallArea + pData.BasementWallArea
        ' Roofs: (30) and (30a-30e) roof types 1-6
        C.dblField30 = pData.RoofType1Area * pData.RoofType1UValue
        C.dblField30a = pData.RoofType2Area * pData.RoofType2UValue
        C.dblField30b = pData.RoofType3Area * pData.RoofType3UValue
        C.dblField30c = pData.RoofType4Area * pData.RoofType4UValue
        C.dblField30d = pData.RoofType5Area * pData.RoofType5UValue
        C.dblField30e = pData.RoofType6Area * pData.RoofType6UValue
        Dim dblRoofArea As Double = pData.RoofType1Area + pData.RoofType2Area + pData.RoofType3Area + pData.RoofType4Area + pData.RoofType5Area + pData.RoofType6Area
        If dblRoofArea > 0 Then C.dblRoofsAverageUValue = (C.dblField30 + C.dblField30a + C.dblField30b + C.dblField30c + C.dblField30d + C.dblField30e) / dblRoofArea
        dblArea += dblRoofArea
        ' The conservatory's floor, walls and roof count as heat-loss elements only when it is
        ' part of the dwelling, which matches the floor area rule above.
        If Not pData.SeparatedConservatoryPresent Then
            C.dblField30ConservatoryFloor = pData.ConservatoryFloorArea * pData.ConservatoryFloorUValue
            C.dblField30ConservatoryWalls = pData.ConservatoryWallArea * pData.ConservatoryWallUValue
            C.dblField30ConservatoryRoof = pData.ConservatoryRoofArea * pData.ConservatoryRoofUValue
            dblArea += pData.ConservatoryFloorArea + pData.ConservatoryWallArea + pData.ConservatoryRoofArea
        End If
        ' (31) any other element
        C.dblField31 = pData.OtherArea * pData.OtherUValue
        dblArea += pData.OtherArea
        ' (32) total area of external elements, (33) fabric heat loss, (34) thermal bridges
        C.dblField32 = dblArea
        ' Fabric loss in W/K is the sum of every area-times-U product: doors (25), windows (27),
        ' rooflights (27b), floors, walls, roofs, conservatory and other.
        C.dblField33 = C.dblField25 + C.dblField27 + C.dblField27b + C.dblField28 + C.dblField28_0 + C.dblField28_2 + C.dblField28_3 + C.dblField28_Extension + C.dblField28_Extension2 _
            + C.dblField29 + C.dblField29a + C.dblField29b + C.dblField29c + C.dblField29d + C.dblField29e + C.dblField29_0 _
            + C.dblField30 + C.dblField30a + C.dblField30b + C.dblField30c + C.dblField30d + C.dblField30e _
            + C.dblField30ConservatoryFloor + C.dblField30ConservatoryWalls + C.dblField30ConservatoryRoof + C.dblField31
        ' Known thermal bridges are summed as psi times length over 20 junctions. Otherwise y
        ' times the total external area is used; for example, y = 0.15 over 300 m2 gives 45 W/K.
        If pData.TBknown Then
            C.dblField34 = pData.TBvalue1 * pData.TBlength1 + pData.TBvalue2 * pData.TBlength2 + pData.TBvalue3 * pData.TBlength3 + pData.TBvalue4 * pData.TBlength4 _
                + pData.TBvalue5 * pData.TBlength5 + pData.TBvalue6 * pData.TBlength6 + pData.TBvalue7 * pData.TBlength7 + pData.TBvalue8 * pData.TBlength8 _
                + pData.TBvalue9 * pData.TBlength9 + pData.TBvalue10 * pData.TBlength10 + pData.TBvalue11 * pData.TBlength11 + pData.TBvalue12 * pData.TBlength12 _
                + pData.TBvalue13 * pData.TBlength13 + pData.TBvalue14 * pData.TBlength14 + pData.TBvalue15 * pData.TBlength15 + pData.TBvalue16 * pData.TBlength16 _
                + pData.TBvalue17 * pData.TBlength17 + pData.TBvalue18 * pData.TBlength18 + pData.TBvalue19 * pData.TBlength19 + pData.TBvalue20 * pData.TBlength20
        Else
            C.dblField34 = pData.TBYValue * dblArea
        End If
        ' (35) total fabric loss, (36) ventilation loss 0.33 n V, (37) heat loss coefficient, (38) HLP
        C.dblField35 = C.dblField33 + C.dblField34
        ' For example, 0.7312 air changes in a 250 m3 dwelling give 0.33 × 0.7312 × 250 = 60.3
        ' W/K.
        C.dblField36 = 0.33 * C.dblField23 * dblVolume
        C.dblField37 = C.dblField35 + C.dblField36
        ' Dividing the heat loss coefficient by the floor area gives the heat loss parameter,
        ' which the temperature lookups below read after rounding it to two places.
        C.dblField38 = C.dblField37 / dblTFA

        '4. Water heating energy requirement
        Dim dblOccupancy As Double = GetOccupancy(dblTFA)
        ' The daily demand 61N + 92 is split 85/15 into usage and distribution loss, and 8.76
        ' scales it to kWh a year. With N = 3.12, usage is 282.32 × 0.85 × 8.76 = 2102 kWh.
        ' Instantaneous heaters have no distribution loss.
        C.dblField39 = (61 * dblOccupancy + 92) * 0.85 * 8.76
        C.dblField40 = If(IsInstantaneous(pData.HotWaterHeatingType), 0.0, (61 * dblOccupancy + 92) * 0.15 * 8.76)
        ' Storage and solar results are worked out before (51), because it sums (47), (48) and
        ' (49) and subtracts (50). The solar result overwrites fOK, which is later ANDed into the
        ' cost result.
        CalculateStorageLosses(pData, C)
        fOK = CalculateSAP_Solar(pData, C)
        C.dblField51 = C.dblField39 + C.dblField40 + C.dblField47 + C.dblField48 + C.dblField49 - C.dblField50
        ' A solar contribution larger than the demand would make (51) negative, so the requirement
        ' is held at zero.
        If C.dblField51 < 0 Then C.dblField51 = 0
        ' (52) heat gains from water heating, kWh/year
        C.dblField52 = 0.25 * (C.dblField39 + C.dblField49) + 0.8 * (C.dblField40 + C.dblField47 + C.dblField48)

        '5. Internal gains (W): (53) Table 5, (53a) lighting (Appendix L), (53b) pumps, (54) water heating
        C.dblLightingEB = 59.73 * (dblTFA * dblOccupancy) ^ 0.4714
        If pData.NoOfLights > 0 Then
            ' With half the fittings low energy, C1 is 0.75, and with all of them it is 0.5. When
            ' no fittings are recorded the factor stays at 1, so there is no division by zero.
            C.dblLightingC1 = 1 - 0.5 * pData.NoOfLowEnergyLights / pData.NoOfLights
        Else
            C.dblLightingC1 = 1
        End If
        ' AddWindow added a share of the glazing ratio for each window. This division turns the
        ' total into a ratio, so it must come after every AddWindow call and must happen only
        ' once.
        C.dblLightingGL = C.dblLightingGL / dblTFA
        ' The quadratic and 0.96 almost meet at 0.095. For example, GL = 0.08 gives 0.334 - 0.795
        ' + 1.433 = 0.972.
        If C.dblLightingGL <= 0.095 Then
            C.dblLightingC2 = 52.2 * C.dblLightingGL ^ 2 - 9.94 * C.dblLightingGL + 1.433
        Else
            C.dblLightingC2 = 0.96
        End If
        C.dblLightingEL = C.dblLightingEB * C.dblLightingC1 * C.dblLightingC2
        C.dblField53 = 74 + 2.66 * dblTFA
        ' The lighting saving EB - EL is turned from kWh a year into watts (× 1000 / 8760). It
        ' enters as a negative gain at 85 per cent.
        C.dblField53a = -0.85 * (C.dblLightingEB - C.dblLightingEL) * 1000 / 8760
        ' Each heated-space pump adds 10 W, and an oil pump in the heated space adds another 10 W.
        C.dblField53b = 10 * pData.NoOfPumpsHeated + If(pData.OilPumpType = "Heated Space", 10, 0)
        ' Water heating gains are turned from kWh a year into average watts.
        C.dblField54 = C.dblField52 * 1000 / 8760
        C.dblField55 = C.dblField53 + C.dblField53a + C.dblField53b + C.dblField54

        '6. Solar gains (56-64, added by AddWindow), (65) total, (66) total gains, (67) gain/loss
        ' ratio, (68) utilisation factor 1 - exp(-18 / GLR), (69) useful gains, (70) temperature rise
        C.dblField65 = C.dblField56 + C.dblField57 + C.dblField58 + C.dblField59 + C.dblField60 + C.dblField61 + C.dblField62 + C.dblField63 + C.dblField64
        C.dblField66 = C.dblField55 + C.dblField65
        ' The gain/loss ratio is in W per W/K. For example, 600 W of gains over 250 W/K gives 2.4.
        C.dblField67 = C.dblField66 / C.dblField37
        ' A ratio of 2.4 gives 1 - e^-7.5 ≈ 0.9994. For a ratio of zero or less, utilisation is
        ' set to 1.
        C.dblField68 = If(C.dblField67 > 0, 1 - Math.Exp(-18 / C.dblField67), 1.0)
        C.dblField69 = C.dblField68 * C.dblField66
        C.dblField70 = C.dblField69 / C.dblField37

        '7. Mean internal temperature: (71) Table 8, (71a) heating type, (72) Table 4e adjustment,
        ' (73) living area, (74) control type, (75) Table 9 difference, (76) living area fraction,
        ' (77) rest of dwelling, (78) mean
        Dim dblTemperatureAdjustment As Double
        ' GetControlTypeSAP also fills dblTemperatureAdjustment by reference, so it has to run
        ' before (72) reads that value.
        C.dblField71a = GetHeatingTypeSAP(pData)
        C.dblField74 = GetControlTypeSAP(pData, dblTemperatureAdjustment)
        ' The heat loss parameter is rounded to two decimals so that the table lookup and the
        ' Table 9 lookup below both use the same key.
        C.dblField71 = GetMeanInternalTemperature(Math.Round(C.dblField38, 2), CInt(C.dblField71a))
        C.dblField72 = dblTemperatureAdjustment
        C.dblField73 = C.dblField71 + C.dblField72
        C.dblField75 = GetDifferenceInTemperatures(Math.Round(C.dblField38, 2), CInt(C.dblField74))
        ' The living-room fraction is capped at 1, so a living area recorded as larger than the
        ' floor area cannot give a negative weight to the rest of the dwelling.
        C.dblField76 = Math.Min(1.0, pData.LivingRoomArea / dblTFA)
        C.dblField77 = C.dblField73 - C.dblField75
        ' For example, a fraction of 0.3, a living-area temperature of 21 and a difference of 2
        ' give 0.3 × 21 + 0.7 × 19 = 19.6.
        C.dblField78 = C.dblField76 * C.dblField73 + (1 - C.dblField76) * C.dblField77

        '8. Degree-days: (79) base temperature, (80) Table 10, (81) space heating requirement kWh/year
        C.dblField79 = Math.Round(C.dblField78 - C.dblField70, 1)
        C.dblField80 = GetDegreeDays(C.dblField79)
        ' 0.024 turns degree-days times W/K into kWh. For example, 2000 degree-days at 250 W/K
        ' give 12000 kWh a year.
        C.dblField81 = 0.024 * C.dblField80 * C.dblField37

        '9/10. Energy requirements, fuel costs and SAP rating
        If IsCommunity(pData.PrimaryHeatingType) Then
            fOK = CalculateCommunityCosts(pData, C, CO2) And fOK
        Else
            fOK = CalculateConventionalCosts(pData, C, CO2) And fOK
        End If
        ' The rating is copied into pData before the CO2 and overheating steps, so the caller sees
        ' it even if one of those steps fails.
        pData.SAPValue = C.SAPValue : pData.SAPrating = C.SAPrating : pData.SAPBand = C.SAPBand : pData.EnergyCost = C.EnergyCost
        ' The CO2 and overheating steps run only while every earlier step has succeeded, and each
        ' runs after the step before it.
        If fOK Then fOK = CalculateSAP_CO2(pData, C, CO2)
        If fOK Then fOK = CalculateSAP_Overheating(pData, C)

        ' Every early exit above also goes through FinishSAP2005, so results and error reporting
        ' are handled in one place.
        Return FinishSAP2005(pCalculations, C, fOK, fShowErrorMessage)
        Finally
            ' The saved culture is restored however the Try block ends, including an exception
            ' from a lookup.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try
    End Function

    ''' <summary>
    ''' Hands the results back to the caller's record and shows the error when asked to.
    ''' </summary>
    Private Function FinishSAP2005(ByRef pCalculations As PhaseOutputs, ByRef C As PhaseOutputs, ByVal fOK As Boolean, ByVal fShowErrorMessage As Boolean) As Boolean
        ' The caller's variable is given the worksheet's results record, on success and on failure
        ' alike.
        pCalculations = C
        ' A message is shown only when the run failed, the caller asked for messages and an error
        ' text was set. Under VB string comparison, an empty text counts as Nothing.
        If Not fOK And fShowErrorMessage And strErrorMessage <> Nothing Then StopMessage(strErrorMessage)
        Return fOK
    End Function

    ''' <summary>
    ''' A door with no U-value takes the glazing table value (half glazed: mean with a solid door).
    ''' </summary>
    Private Function DoorUValue(ByVal dblUValue As Double, ByVal dblArea As Double, ByVal strConstruction As String, ByVal strFrame As String, ByVal strAirGap As String, ByVal strCoating As String, ByVal fHalfGlazed As Boolean) As Double
        ' A given U-value is always kept. A door with no area or no construction also returns its
        ' own value, which may be 0. Only a sized door with a construction and no U-value reaches
        ' the table lookup.
        If dblUValue > 0 Or dblArea <= 0 Or strConstruction = Nothing Or strConstruction = "N/A" Then Return dblUValue
        Return GetDoorUValue(strConstruction, strFrame, strAirGap, strCoating, fHalfGlazed)
    End Function

    ''' <summary>
    ''' A ground floor with no U-value is worked out from its perimeter/area ratio and insulation.
    ''' </summary>
    Private Function FloorUValue(ByRef dblUValue As Double, ByVal strInsulationType As String, ByVal strInsulationThickness As String, ByVal dblArea As Double, ByVal dblPerimeter As Double, ByVal fWoodenFloor As Boolean) As Boolean
        ' Success is returned without a lookup when a U-value is given, the floor has no size or
        ' perimeter, or it is marked as having no heat loss; the U-value then stays as it is,
        ' possibly 0.
        If dblUValue > 0 Or dblArea <= 0 Or dblPerimeter <= 0 Or strInsulationType = "No heat loss through floor" Then Return True
        ' A missing or "N/A" insulation type is looked up as "None". The lookup's own success flag
        ' becomes the result, and its U-value comes back through dblUValue.
        Return GetGroundFloorUValue(dblUValue, If(strInsulationType = Nothing Or strInsulationType = "N/A", "None", strInsulationType), strInsulationThickness, dblArea, dblPerimeter, fWoodenFloor)
    End Function

    Private Sub AddElement(ByRef dblAreaTotal As Double, ByRef dblLossTotal As Double, ByVal dblArea As Double, ByVal dblUValue As Double)
        ' Adds the area to one total and the area-weighted U-value to the other, so that the
        ' caller can later divide the second total by the first to get an average.
        dblAreaTotal += dblArea
        dblLossTotal += dblArea * dblUValue
    End Sub

    ''' <summary>
    ''' One window or rooflight: heat loss with the curtain allowance 1/(1/U + 0.04), solar gain
    ''' (Table 6a flux, Table 6d access factor) and its share of the glazing ratio for lighting
    ''' (Appendix L, kept in dblLightingGL until it is divided by the floor area).
    ''' </summary>
    Private Sub AddWindow(ByRef pData As SAP2005Data, ByRef C As PhaseOutputs, ByVal strOrientation As String, ByVal strConstruction As String, ByVal strFrame As String, ByVal strAirGap As String, ByVal strCoating As String, _
                          ByVal dblArea As Double, ByVal dblUValue As Double, ByVal dblG As Double, ByVal strSource As String, ByVal fRooflight As Boolean)
        Dim dblSolarAccess, dblLightAccess As Double
        ' A window with no area or no construction adds nothing at all: no loss, no solar gain and
        ' no share of the lighting ratio.
        If dblArea <= 0 Or strConstruction = "N/A" Or strConstruction = Nothing Then Return
        If dblUValue <= 0 Then dblUValue = GetWindowUValue(strConstruction, strFrame, strAirGap, strCoating, fRooflight)
        ' The curtain allowance adds 0.04 m2K/W of resistance. U = 2.0 becomes 1 / 0.54 = 1.852. A
        ' U-value that is still zero after the table lookup gives no loss.
        Dim dblEffectiveU As Double = If(dblUValue > 0, 1 / (1 / dblUValue + 0.04), 0.0)
        ' The shading text is matched ignoring case. Any text that is not listed, including blank,
        ' takes the average-overshading factors 0.77 for solar gain and 0.83 for light.
        Select Case pData.Shading
            Case "Heavy" : dblSolarAccess = 0.3 : dblLightAccess = 0.5
            Case "More than average" : dblSolarAccess = 0.54 : dblLightAccess = 0.67
            Case "Very little" : dblSolarAccess = 1.0 : dblLightAccess = 1.0
            Case Else : dblSolarAccess = 0.77 : dblLightAccess = 0.83
        End Select
        ' Rooflights keep their own area and loss totals and get their flux from
        ' RDGetSolarFluxRooflight without the shading access factor. Vertical windows first set
        ' the access factor on every orientation field and then call GetSolarFlux.
        If fRooflight Then
            C.dblField27a += dblArea
            C.dblField27b += dblArea * dblEffectiveU
            RDGetSolarFluxRooflight(C, strConstruction, strFrame, strCoating, dblArea)
        Else
            C.dblField26 += dblArea
            C.dblField27 += dblArea * dblEffectiveU
            C.dblField56Factor = dblSolarAccess : C.dblField57Factor = dblSolarAccess : C.dblField58Factor = dblSolarAccess : C.dblField59Factor = dblSolarAccess
            C.dblField60Factor = dblSolarAccess : C.dblField61Factor = dblSolarAccess : C.dblField62Factor = dblSolarAccess : C.dblField63Factor = dblSolarAccess
            ' A blank orientation is treated as "Unknown". A failed lookup only clears the shared
            ' fOkToContinue flag, which CalculateSAP2005 checks once every window has been added.
            If Not GetSolarFlux(C, If(strOrientation = Nothing, "Unknown", strOrientation), strConstruction, strFrame, strCoating, dblG, dblArea, strSource) Then
                strErrorFieldName = "WindowType1Orientation"
                strErrorValue = strOrientation
                fOkToContinue = False
            End If
        End If
        ' Both windows and rooflights add a share of the glazing ratio. Windows use the shading
        ' light factor, and this running sum is divided by the floor area later.
        C.dblLightingGL += GetL5(strConstruction, strFrame, dblArea, fRooflight, dblLightAccess, 1.0)
    End Sub

    ''' <summary>
    ''' Water storage and primary losses: (41) volume, (42) Table 2 loss factor, (43) Table 2a volume
    ''' factor, (44) Table 2b temperature factor, (44a) declared loss, (45) loss per day, (46) per
    ''' year, (47) after dedicated solar storage, (48) Table 3 primary loss, (49) Table 3a combi loss.
    ''' </summary>
    Private Sub CalculateStorageLosses(ByRef pData As SAP2005Data, ByRef C As PhaseOutputs)
        Dim strType As String = pData.HotWaterHeatingType
        Dim fCombi As Boolean = (strType = "Combi boiler")
        ' These storage types use the fixed temperature factor 0.89, and they are also given no
        ' primary circuit loss below.
        Dim fThermalStore As Boolean = (strType = "CPSU" Or strType = "Electric CPSU" Or strType = "Thermal store" Or strType = "Storage combi boiler")

        If pData.HotWaterVolume = "Other" Then
            C.dblField41 = pData.OtherHotWaterVolume
        Else
            ' Val reads the leading number of the text, so "110" gives 110 litres. Text with no
            ' leading number gives 0, which counts as no storage.
            C.dblField41 = Val(pData.HotWaterVolume)
        End If
        ' With no storage, the volume is set to 0 and (42) to (45) keep their zeros, so the yearly
        ' storage loss is also 0.
        If IsNoHotWaterStorage(strType) Or fCombi Or IsDHWonly(strType) Or C.dblField41 <= 0 Then
            C.dblField41 = 0
        Else
            If fThermalStore Then
                C.dblField44 = 0.89
            Else
                ' A plain cylinder starts at 0.6. With no cylinder thermostat it is raised by 30
                ' per cent, and a timer on a non-immersion system takes off 10 per cent: 0.6 × 1.3
                ' × 0.9 = 0.702.
                C.dblField44 = 0.6
                If Not pData.CylinderStatPresent Then C.dblField44 *= 1.3
                If pData.TimerPresent And Not IsElectricImmersion(strType) Then C.dblField44 *= 0.9
            End If
            If pData.HotWaterStorageLossKnown Then
                C.dblField44a = pData.HotWaterStorageLossFactor
                ' A declared loss in kWh a day replaces the volume-based estimate and is scaled
                ' only by the temperature factor.
                C.dblField45 = C.dblField44a * C.dblField44
            Else
                Dim dblThickness As Double = If(pData.HotWaterInsulationThickness = "Other", pData.OtherHotWaterInsulationThickness, Val(pData.HotWaterInsulationThickness))
                C.dblField42 = GetHotWaterStorageLossFactor(pData.HotWaterInsulationType, dblThickness)
                ' If the insulation lookup returns 0, the fixed factor 0.1425 is used in its
                ' place.
                If C.dblField42 = 0 Then C.dblField42 = 0.1425
                ' The volume factor is 1 at 120 litres and falls for larger cylinders. For
                ' example, 160 litres gives 0.75^(1/3) = 0.909. The volume is at least 1 here, so
                ' the division is safe.
                C.dblField43 = (120 / C.dblField41) ^ (1 / 3)
                ' For example, 120 litres × 0.02 × 1 × 0.6 gives 1.44 kWh a day, which is 525.6
                ' kWh a year.
                C.dblField45 = C.dblField41 * C.dblField42 * C.dblField43 * C.dblField44
            End If
        End If
        C.dblField46 = C.dblField45 * 365
        C.dblField47 = C.dblField46
        ' A combined solar cylinder counts only its non-solar volume. 200 litres with 75 litres of
        ' solar storage keep 125 / 200 = 62.5 per cent of the loss. The Max stops a negative
        ' share.
        If pData.SolarHeatingPresent And pData.SolarHeatingStorageVolumeType = "Combined cylinder" And C.dblField41 > 0 Then
            C.dblField47 = C.dblField46 * Math.Max(0, C.dblField41 - pData.SolarHeatingStorageVolume) / C.dblField41
        End If

        ' A primary circuit loss supplied with the data takes priority over every table case
        ' below.
        If pData._PrimaryCircuitLoss > 0 Then
            C.dblField48 = pData._PrimaryCircuitLoss
        ElseIf fCombi Or fThermalStore Or IsElectricImmersion(strType) Or IsInstantaneous(strType) Or C.dblField41 = 0 Then
            C.dblField48 = 0
        ElseIf pData.HotWaterSystemType = "Boiler, un-ins prim, no cyl stat" Then
            C.dblField48 = 1220
        ElseIf pData.HotWaterSystemType = "Boiler, un-ins prim, cyl stat" Or pData.HotWaterSystemType = "Boiler, ins prim, no cyl stat" Then
            C.dblField48 = 610
        ElseIf pData.HotWaterSystemType = "Boiler, ins prim, cyl stat" Or pData.HotWaterSystemType = "Community htg/CHP" Then
            C.dblField48 = 360
        Else
            ' A system type that is not listed is judged only on the cylinder thermostat: 610 kWh
            ' with one and 1220 kWh without.
            C.dblField48 = If(pData.CylinderStatPresent, 610, 1220)
        End If

        If fCombi Then
            ' A combi without a keep-hot facility takes 600 kWh a year and one with it takes 900.
            C.dblField49 = If(pData.KeepHotFacility = "N/A" Or pData.KeepHotFacility = "None" Or pData.KeepHotFacility = Nothing, 600, 900)
        ElseIf strType = "Storage combi boiler" Then
            ' For a storage combi, the loss falls by 15 kWh for each litre above 15 and reaches 0
            ' at 55 litres. For example, 35 litres gives 600 - 300 = 300.
            C.dblField49 = If(C.dblField41 >= 55, 0, 600 - (C.dblField41 - 15) * 15)
        End If
    End Sub

    ''' <summary>
    ''' Table 8 column: the heating type follows the responsiveness of the main system (Table 4d):
    ''' 1.0 gives type 1, 0.75 type 2, 0.5 type 3, 0.25 type 4.
    ''' </summary>
    Private Function GetHeatingTypeSAP(ByRef pData As SAP2005Data) As Integer
        ' Responsiveness defaults to 1.0. It is kept when the heating systems lookup fails or
        ' returns 0, so type 1 is the fallback.
        Dim dblR As Double = 1.0
        Dim objValue As Object = Nothing
        Select Case pData.UnderfloorHeatingType
            ' Underfloor systems take fixed values and skip the database lookup.
            Case "Pipes in concrete slab" : dblR = 0.25
            Case "Pipes in screed above insulation" : dblR = 0.75
            Case "Pipes in insulated timber floor" : dblR = 1.0
            Case Else
                Dim strWhere As String = "PrimaryHeatingType = " & sqlText(pData.PrimaryHeatingType) & " AND PrimaryHeatingFuel = " & sqlText(pData.PrimaryHeatingFuel) _
                    & " AND BoilerType = " & sqlText(pData.BoilerType) & " AND BoilerOptions = " & sqlText(pData.BoilerOptions)
                If sqlFindField("983 RdSAP2005-SAP - Heating Systems", "ResponsivenessRadiators", objValue, strWhere, Nothing) Then
                    If NullToDouble(objValue) > 0 Then dblR = NullToDouble(objValue)
                End If
        End Select
        Return RespondingHeatingType(dblR)
    End Function

    Public Function RespondingHeatingType(ByVal dblResponsiveness As Double) As Integer
        ' The cut-offs lie halfway between the listed responsiveness steps. For example, 0.75
        ' gives type 2, 0.5 gives type 3 and 0.3 gives type 4.
        If dblResponsiveness >= 0.875 Then Return 1
        If dblResponsiveness >= 0.625 Then Return 2
        If dblResponsiveness >= 0.375 Then Return 3
        Return 4
    End Function

    ''' <summary>
    ''' Table 4e: control type (1-3, for Table 9) and the living-area temperature adjustment for
    ''' the main heating controls.
    ''' </summary>
    Private Function GetControlTypeSAP(ByRef pData As SAP2005Data, ByRef dblAdjustment As Double) As Integer
        Return ControlTypeFromText(pData.PrimaryHeatingGroup, pData.HeatingSystemControlType, dblAdjustment)
    End Function

    Public Function ControlTypeFromText(ByVal intGroup As Integer, ByVal strControl As String, ByRef dblAdjustment As Double) As Integer
        ' A blank control text counts as no thermostat. The checks ignore case under Option
        ' Compare Text.
        Dim fNoThermostat As Boolean = (strControl = Nothing) Or Contains(strControl, "No thermo") Or Contains(strControl, "no thermostatic") _
            Or Contains(strControl, "no room thermostat") Or strControl = "None"
        dblAdjustment = 0
        Select Case intGroup
            Case ControlTypeElectricStorage
                ' Electric storage heating is always control type 3. Manual charge control gives a
                ' 0.7 adjustment and any other control gives 0.4.
                dblAdjustment = If(Contains(strControl, "Manual"), 0.7, 0.4)
                Return 3
            Case ControlTypeRoomHeater
                ' Room heaters without a thermostat become type 2 with 0.3. With a thermostat they
                ' are type 3 with no adjustment.
                If fNoThermostat Then
                    dblAdjustment = 0.3
                    Return 2
                End If
                Return 3
            Case Else
                ' The adjustment is set before the type tests. A "zone" control is checked before
                ' TRVs, so a text that names both counts as type 3.
                If fNoThermostat Then dblAdjustment = If(intGroup = ControlTypeCommunity, 0.3, 0.6)
                If Contains(strControl, "zone") Then Return 3
                If Contains(strControl, "TRV") Or Contains(strControl, "two room thermostats") Then Return 2
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Unit price (p/kWh) of a fuel row of the fuel price table. The standing charge (pounds a year)
    ''' is read where the table carries one.
    ''' </summary>
    Private Function GetFuelUnitPrice(ByVal strFuelType As String, Optional ByRef dblStandingCharge As Double = 0) As Double
        Dim dbReader As SqlClient.SqlDataReader = Nothing
        Dim dblPrice As Double = 0
        ' The standing charge is cleared first, so a blank fuel or a missing row gives 0 for both
        ' price and charge.
        dblStandingCharge = 0
        If strFuelType = Nothing Then Return 0
        If sqlOpenDR(dbReader, strTableNameFuelPrices, Nothing, "FuelType = " & sqlText(strFuelType), Nothing, 0, 1) Then
            dblPrice = NullToDouble(dbReader("UnitPrice"))
            ' Searching the column names lets the same code read price tables that have no
            ' StandingCharge column.
            For i As Integer = 0 To dbReader.FieldCount - 1
                If dbReader.GetName(i) = "StandingCharge" Then dblStandingCharge = NullToDouble(dbReader(i))
            Next
        End If
        ' The reader is closed whether or not the open succeeded.
        sqlCloseDR(dbReader)
        Return dblPrice
    End Function

    ''' <summary>
    ''' CO2 and primary energy factors (per kWh) of a fuel, with the row names the emissions table
    ''' uses for electricity, wood and anthracite.
    ''' </summary>
    Private Sub GetFuelFactors(ByVal strFuel As String, ByRef dblEmissions As Double, ByRef dblPrimaryEnergy As Double)
        Dim dbReader As SqlClient.SqlDataReader = Nothing
        Dim strFuelType As String = strFuel
        dblEmissions = 0 : dblPrimaryEnergy = 0
        ' No fuel, "N/A" or "None" leaves both factors at 0, so any energy with such a fuel adds
        ' no CO2.
        If strFuel = Nothing Or strFuel = "N/A" Or strFuel = "None" Then Return
        If Contains(strFuel, "Anthracite") Then
            strFuelType = "Anthracite"
        ElseIf IsWood(strFuel) Then
            strFuelType = "Wood"
        ElseIf IsElectric(strFuel) And Not Contains(strFuel, "displaced") Then
            strFuelType = "Electricity"
        End If
        If sqlOpenDR(dbReader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, "FuelType = " & sqlText(strFuelType), Nothing, 0, 1) Then
            dblEmissions = NullToDouble(dbReader("EmissionsFactor"))
            dblPrimaryEnergy = NullToDouble(dbReader("PrimaryEnergyFactor"))
        End If
        sqlCloseDR(dbReader)
    End Sub

    ''' <summary>
    ''' Table 11: fraction of space heat from the secondary system, by main heating group.
    ''' </summary>
    Public Function GetSecondaryFraction(ByVal intGroup As Integer, ByVal strBoilerType As String, ByVal strSecondaryHeatingType As String) As Double
        ' With no secondary system the fraction is 0 whatever the main group.
        If strSecondaryHeatingType = Nothing Or strSecondaryHeatingType = "None" Or strSecondaryHeatingType = "N/A" Then Return 0
        Select Case intGroup
            Case ControlTypeElectricStorage
                Return If(Contains(strBoilerType, "Integrated") Or Contains(strBoilerType, "24 hour"), 0.1, 0.15)
            Case ControlTypeRoomHeater
                Return 0.2
            Case Else
                Return 0.1
        End Select
    End Function

    ''' <summary>
    ''' Table 12a: share of electric space heating charged at the high rate of an off-peak tariff.
    ''' </summary>
    Private Function GetHighRateFraction(ByVal strFuel As String, ByVal strBoilerType As String, ByVal intGroup As Integer) As Double
        ' Storage or underfloor heating is charged mostly at the low rate. With no off-peak tariff
        ' named in the fuel, 0 is returned.
        Dim fStorage As Boolean = (intGroup = ControlTypeElectricStorage) Or Contains(strBoilerType, "Storage") Or Contains(strBoilerType, "Underfloor")
        If Contains(strFuel, "7-hour") Then
            If fStorage Then Return 0
            ' For example, on a 10-hour tariff a heat pump pays the high rate on 60 per cent of
            ' its energy and other direct heating on 50 per cent.
            If intGroup = ControlTypeHeatPump Then Return 0.9
            Return 1
        ElseIf Contains(strFuel, "10-hour") Then
            If fStorage Then Return 0.2
            If intGroup = ControlTypeHeatPump Then Return 0.6
            Return 0.5
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Water heating efficiency (Table 4a): electric 100, point-of-use and circulators by fuel,
    ''' secondary system, otherwise the main system.
    ''' </summary>
    Private Function GetWaterHeatingEfficiency(ByRef pData As SAP2005Data, ByVal dblMainEfficiency As Double) As Double
        Dim strType As String = pData.HotWaterHeatingType
        ' The checks run in order, and the first match sets the efficiency. A secondary system
        ' with no efficiency falls back to the main efficiency.
        If IsElectricImmersion(strType) Or IsElectricInstantaneous(strType) Or strType = "Electric CPSU" Then Return 100
        If strType = "Gas single point" Then Return 70
        If strType = "Gas multi point" Or strType = "Gas back boiler" Or strType = "Gas boiler/circulator" Or IsRangeCooker(strType) Then Return 65
        If strType = "Oil boiler/circulator" Then Return 70
        If strType = "Solid fuel boiler/circulator" Then Return 55
        If strType = "From secondary heating system" And pData.GasFireEfficiency > 0 Then Return pData.GasFireEfficiency
        Return dblMainEfficiency
    End Function

    ''' <summary>
    ''' Sections 9a/10a for an individual heating system: (82) secondary fraction, (83) main fraction,
    ''' (84) main efficiency, (85) main fuel, (85a) secondary fuel, (86) water efficiency, (86a)
    ''' water fuel, (87a-f) pumps and fans, (88-94) costs, (95) generation, (96) used, (97) total
    ''' cost, (98) deflator, (99) ECF, (100) SAP.
    ''' </summary>
    Private Function CalculateConventionalCosts(ByRef pData As SAP2005Data, ByRef C As PhaseOutputs, ByRef CO2 As CO2Record) As Boolean
        Dim strMainFuel As String = GetPrimaryFuelType(pData.PrimaryHeatingFuel)
        Dim strSecondaryFuel As String = GetSecondaryFuelType(strMainFuel, pData.SecondaryHeatingType)
        Dim strWaterFuel As String = GetWaterFuelType(strMainFuel, pData.DHWonlyFuel, strSecondaryFuel, pData.HotWaterHeatingType)
        ' For example, an 80 per cent boiler with a -2 control adjustment gives 78. A boiler
        ' without interlock then loses 5 more, giving 73.
        Dim dblMainEfficiency As Double = pData.BoilerEfficiency + pData.ControlEfficiencyAdjustment
        Dim dblStanding, dblStandingWater As Double
        Dim dblUsedPriceNT, dblUsedCostNT, dblHigh As Double
        Dim fOK As Boolean = True

        If strWaterFuel = Nothing Then strWaterFuel = strMainFuel
        If pData.PrimaryHeatingGroup = ControlTypeBoiler And Contains(pData.HeatingSystemControlType, "no interlock") Then dblMainEfficiency -= 5
        ' This check keeps the main-fuel division below from seeing zero.
        ' GetWaterHeatingEfficiency can also return this value, so the water division is guarded
        ' too.
        If dblMainEfficiency <= 0 Then
            strErrorMessage = "Main heating efficiency must be greater than zero"
            strErrorFieldName = "BoilerEfficiency"
            strErrorValue = CStr(dblMainEfficiency)
            Return False
        End If

        C.dblConventionalField82 = GetSecondaryFraction(pData.PrimaryHeatingGroup, pData.BoilerType, pData.SecondaryHeatingType)
        ' The secondary share is dropped when no secondary efficiency is recorded, so that (85a)
        ' never divides by zero.
        If C.dblConventionalField82 > 0 And pData.GasFireEfficiency <= 0 Then C.dblConventionalField82 = 0
        C.dblConventionalField83 = 1 - C.dblConventionalField82
        C.intConventionalField84 = CInt(dblMainEfficiency)
        ' For example, 12000 kWh of space heat with 10 per cent from the secondary system at 73
        ' per cent gives 12000 × 0.9 × 100 / 73 = 14795 kWh of main fuel.
        C.dblConventionalField85 = C.dblField81 * C.dblConventionalField83 * 100 / dblMainEfficiency
        C.dblConventionalField85a = If(C.dblConventionalField82 > 0, C.dblField81 * C.dblConventionalField82 * 100 / pData.GasFireEfficiency, 0.0)
        ' Water from a secondary system without an efficiency is charged as main fuel, which
        ' matches the main-efficiency fallback in GetWaterHeatingEfficiency.
        If pData.HotWaterHeatingType = "From secondary heating system" And pData.GasFireEfficiency <= 0 Then strWaterFuel = strMainFuel
        C.dblConventionalField86 = GetWaterHeatingEfficiency(pData, dblMainEfficiency)
        C.dblConventionalField86a = C.dblField51 * 100 / C.dblConventionalField86
        C.dblField86Summer = C.dblConventionalField86

        ' Table 4f electricity for pumps and fans, kWh/year
        C.dblConventionalField87a = If(pData.NoOfPumpsHeated + pData.NoOfPumpsUnheated > 0, 130.0 * (pData.NoOfPumpsHeated + pData.NoOfPumpsUnheated), 0.0)
        C.dblConventionalField87b = If(pData.OilPumpType = "Heated Space" Or pData.OilPumpType = "Unheated Space", 100.0, 0.0)
        C.dblConventionalField87c = If(pData.FanAssistedPresent, 45.0 * Math.Max(1, pData.NoOfFanAssisted), 0.0)
        C.dblConventionalField87d = If(pData.NoOfWarmAir > 0, 0.6 * C.dblField6, 0.0)
        If IsMEVbalanced(pData.VentilationType) Then
            C.dblConventionalField87e = If(pData.SFPKnown, pData.SFPValue, 2.0) * 2.44 * C.dblField6
        ElseIf IsMEVunbalanced(pData.VentilationType) Then
            C.dblConventionalField87e = If(pData.SFPKnown, pData.SFPValue, 0.8) * 1.22 * C.dblField6
        End If
        C.dblConventionalField87f = If(pData.HotWaterHeatingType = "Combi boiler" And pData.KeepHotElectric <> 0, 600.0, 0.0)
        C.dblConventionalField87 = C.dblConventionalField87a + C.dblConventionalField87b + C.dblConventionalField87c + C.dblConventionalField87d + C.dblConventionalField87e + C.dblConventionalField87f

        ' Prices (p/kWh), Table 12
        Dim fDual As Boolean = Contains(strMainFuel, "off-peak") Or pData._MeterType = "Dual" Or Contains(strWaterFuel, "off-peak")
        Dim strTariff As String = If(Contains(strMainFuel, "10-hour") Or Contains(strWaterFuel, "10-hour"), "10-hour", "7-hour")
        C.dblConventionalOffPeakPrice = GetFuelUnitPrice("Electricity (" & strTariff & " off-peak)")
        C.dblConventionalOnPeakPrice = If(fDual, GetFuelUnitPrice("Electricity (" & strTariff & " on-peak)"), GetFuelUnitPrice("Electricity (standard tariff)"))
        C.dblConventionalPumpFanPrice = C.dblConventionalOnPeakPrice
        C.dblConventionalFuelPrice = GetFuelUnitPrice(strMainFuel, dblStanding)
        If Contains(strMainFuel, "off-peak") Then
            dblHigh = GetHighRateFraction(strMainFuel, pData.BoilerType, pData.PrimaryHeatingGroup)
            ' The main price is blended by the high-rate share. For example, 0.2 at 10 p and 0.8
            ' at 4 p give 5.2 p/kWh.
            C.dblConventionalFuelPrice = dblHigh * C.dblConventionalOnPeakPrice + (1 - dblHigh) * C.dblConventionalOffPeakPrice
        End If
        C.dblConventionalSecondaryPrice = GetFuelUnitPrice(strSecondaryFuel)
        C.dblConventionalWaterPrice = GetFuelUnitPrice(strWaterFuel, dblStandingWater)
        If Contains(strWaterFuel, "off-peak") Then
            dblHigh = GetOffPeakFraction(pData.PrimaryHeatingFuel, pData.HotWaterHeatingType, C.dblField41, GetOccupancy(C.dblField5))
            dblHigh = Math.Min(1, dblHigh)
            ' (91a) holds the low-rate part, and (91) below subtracts it. Both go into (97), so
            ' water cost is counted once at the blended price.
            C.dblConventionalWaterPrice = dblHigh * C.dblConventionalOnPeakPrice + (1 - dblHigh) * C.dblConventionalOffPeakPrice
            ' (91a) the low-rate share of water heating cost, (91) the rest
            C.dblConventionalField91a = C.dblConventionalField86a * (1 - dblHigh) * C.dblConventionalOffPeakPrice * 0.01
        End If
        ' No standing charge is made for an unused main fuel. A different water fuel brings its
        ' own charge when that charge is larger.
        If C.dblConventionalField85 = 0 Then dblStanding = 0
        If strWaterFuel <> strMainFuel And dblStandingWater > dblStanding Then dblStanding = dblStandingWater

        ' Costs, pounds a year
        C.dblConventionalLightingEnergy = C.dblLightingEL
        C.dblConventionalField88 = C.dblConventionalField85 * C.dblConventionalFuelPrice * 0.01
        C.dblConventionalField89 = C.dblConventionalField85a * C.dblConventionalSecondaryPrice * 0.01
        C.dblConventionalField91 = C.dblConventionalField86a * C.dblConventionalWaterPrice * 0.01 - C.dblConventionalField91a
        C.dblConventionalField92 = C.dblConventionalField87 * C.dblConventionalPumpFanPrice * 0.01
        C.dblConventionalField93 = C.dblConventionalLightingEnergy * C.dblConventionalOnPeakPrice * 0.01
        C.dblConventionalField94 = dblStanding

        ' The non-short-circuit And runs all four generation steps even when one of them fails.
        ' Their outputs are summed below.
        fOK = CalculateSAP_PV(pData, C, CO2, False) And CalculateSAP_MWT(pData, C, CO2, False) And CalculateSAP_HE(pData, C, CO2, False) _
            And CalculateSAP_NT(pData, C, CO2, dblUsedPriceNT, dblUsedCostNT, False)
        C.dblConventionalField95 = C.dblField95PV + C.dblField95MWT + C.dblField95HE + C.dblField95NT
        C.dblConventionalField95a = C.dblField95aPV + C.dblField95aMWT + C.dblField95aHE + C.dblField95aNT
        C.dblConventionalField96 = C.dblField96NT
        C.dblConventionalField96a = dblUsedCostNT
        ' The average value of generated energy in p/kWh, left at 0 when nothing is generated.
        C.dblConventionalProducedPrice = If(C.dblConventionalField95 > 0, C.dblConventionalField95a * 100 / C.dblConventionalField95, 0.0)
        C.dblConventionalConsumedPrice = dblUsedPriceNT
        ' Total yearly cost: fuel, secondary, water, pumps and fans, lighting and standing charge,
        ' less the value of generation, plus the cost of the energy it uses.
        C.dblConventionalField97 = C.dblConventionalField88 + C.dblConventionalField89 + C.dblConventionalField91 + C.dblConventionalField91a + C.dblConventionalField92 + C.dblConventionalField93 + C.dblConventionalField94 _
            - C.dblConventionalField95a + C.dblConventionalField96a

        ' CO2 inputs for CalculateSAP_CO2
        CO2.dblField85TER = C.dblConventionalField85
        CO2.dblField85aTER = C.dblConventionalField85a
        GetFuelFactors(strMainFuel, CO2.dblEmissionsMain, CO2.dblPrimaryEnergyMain)
        GetFuelFactors(strSecondaryFuel, CO2.dblEmissionsSecondary, CO2.dblPrimaryEnergySecondary)
        GetFuelFactors(strWaterFuel, CO2.dblEmissionsWater, CO2.dblPrimaryEnergyWater)
        GetFuelFactors("Electricity", CO2.dblEmissionsElectricity, CO2.dblPrimaryEnergyElectricity)
        CO2.dblLightingEnergy = C.dblLightingEL
        ' With no secondary energy, its factors are cleared so that no secondary emissions are
        ' added.
        If C.dblConventionalField85a = 0 Then CO2.dblEmissionsSecondary = 0 : CO2.dblPrimaryEnergySecondary = 0
        ' A water-heating-only system replaces the water factors set above and supplies the CHP
        ' fuel and displaced-electricity factors.
        If pData.DHWonlyPresent Then
            fOK = CalculateDHWonly(pData, C) And fOK
            CO2.dblEfficiency = pData.DHWonlyCHPHeatEfficiency
            GetFuelFactors(pData.DHWonlyFuel, CO2.dblEmissionsWater, CO2.dblPrimaryEnergyWater)
            GetFuelFactors(pData.DHWonlyFuel, CO2.dblEmissionsCHPfuel, CO2.dblPrimaryEnergyCHPfuel)
            GetFuelFactors("Electricity (displaced from grid)", CO2.dblEmissionsCHPelectricity, CO2.dblPrimaryEnergyCHPelectricity)
        End If
        Return SAPRatingFromCost(C, C.dblConventionalField97, C.dblConventionalField98, C.dblConventionalField99, C.dblConventionalField100, C.intConventionalField100adjusted) And fOK
    End Function

    ''' <summary>
    ''' Table 1: assumed occupancy N from the total floor area.
    ''' </summary>
    Public Function GetOccupancy(ByVal dblTFA As Double) As Double
        ' The 8.0 above 420 m2 almost matches the formula's 7.9968 at 420, so the switch to the
        ' cap adds no real step.
        Return If(dblTFA <= 420, 0.035 * dblTFA - 0.000038 * dblTFA ^ 2, 8.0)
    End Function

    ''' <summary>
    ''' Sections 9b/10b for community heating. Heat from the scheme is the requirement times the
    ''' distribution loss factor, split between CHP (or the second fuel) and boilers by CHPfraction:
    ''' CHP schemes keep water heat in (86) CHP and (87) boilers and space heat in (87a)/(87b);
    ''' boiler schemes keep space heat in (86) second fuel and (87) main fuel and water heat in
    ''' (87a)/(87b), as CalculateSAP_CO2 reads them.
    ''' </summary>
    Private Function CalculateCommunityCosts(ByRef pData As SAP2005Data, ByRef C As PhaseOutputs, ByRef CO2 As CO2Record) As Boolean
        Dim strMainFuel As String = GetPrimaryFuelType(pData.PrimaryHeatingFuel)
        Dim strSecondaryFuel As String = GetSecondaryFuelType(strMainFuel, pData.SecondaryHeatingType)
        Dim dblDLF As Double = 1.0
        Dim objValue As Object = Nothing
        Dim dblUsedPriceNT, dblUsedCostNT, dblSpaceHeat, dblWaterHeat, dblFraction, dblStanding As Double
        Dim fCHP As Boolean = IsCHP(pData.PrimaryHeatingType)
        Dim fImmersion As Boolean = IsElectricImmersion(pData.HotWaterHeatingType)
        Dim fOK As Boolean

        ' If the distribution loss lookup fails, the factor stays at 1.0, which leaves the scheme
        ' heat unchanged.
        If sqlFindField("983 RdSAP2005-SAP - Distribution Loss Factor", "Factor", objValue, "MainsDistributionType = " & sqlText(pData.MainsDistributionType), Nothing) Then dblDLF = NullToDouble(objValue)
        C.dblCommunityField82 = GetSecondaryFraction(ControlTypeCommunity, pData.BoilerType, pData.SecondaryHeatingType)
        If C.dblCommunityField82 > 0 And pData.GasFireEfficiency <= 0 Then C.dblCommunityField82 = 0
        C.dblCommunityField83 = 1 - C.dblCommunityField82
        C.dblCommunityField84 = dblDLF
        C.dblCommunityField85 = If(C.dblCommunityField82 > 0, C.dblField81 * C.dblCommunityField82 * 100 / pData.GasFireEfficiency, 0.0)
        dblSpaceHeat = C.dblField81 * C.dblCommunityField83 * dblDLF
        ' Water heated by an electric immersion is taken out of the scheme heat and charged
        ' separately in (93a-c).
        dblWaterHeat = If(fImmersion, 0.0, C.dblField51 * dblDLF)
        ' A split is applied only for CHP or a second scheme fuel. Otherwise the fraction stays 0
        ' and all heat goes to the main-fuel fields.
        If fCHP Or (pData.PrimaryHeatingFuel2 <> "N/A" And pData.PrimaryHeatingFuel2 <> "None" And pData.PrimaryHeatingFuel2 <> Nothing) Then dblFraction = pData.CHPfraction
        ' A fraction given as a percentage is converted, so 40 becomes 0.4. Exactly 1 is kept as a
        ' full share.
        If dblFraction > 1 Then dblFraction /= 100
        If fCHP Then
            C.dblCommunityField86 = dblWaterHeat * dblFraction : C.dblCommunityField87 = dblWaterHeat * (1 - dblFraction)
            C.dblCommunityField87a = dblSpaceHeat * dblFraction : C.dblCommunityField87b = dblSpaceHeat * (1 - dblFraction)
        Else
            C.dblCommunityField86 = dblSpaceHeat * dblFraction : C.dblCommunityField87 = dblSpaceHeat * (1 - dblFraction)
            C.dblCommunityField87a = dblWaterHeat * dblFraction : C.dblCommunityField87b = dblWaterHeat * (1 - dblFraction)
        End If
        ' (88) electricity for distribution pumping (1% of heat) and for fans
        C.dblCommunityField88 = 0.01 * (dblSpaceHeat + dblWaterHeat)
        If IsMEVbalanced(pData.VentilationType) Then
            C.dblCommunityField88 += If(pData.SFPKnown, pData.SFPValue, 2.0) * 2.44 * C.dblField6
        ElseIf IsMEVunbalanced(pData.VentilationType) Then
            C.dblCommunityField88 += If(pData.SFPKnown, pData.SFPValue, 0.8) * 1.22 * C.dblField6
        End If

        ' Prices: heat from the scheme is charged per kWh of heat at the scheme fuel price
        C.dblCommunityBoilerPrice = GetFuelUnitPrice(strMainFuel, dblStanding)
        ' The CHP price comes from the second fuel. It falls back to the boiler price when that
        ' lookup gives 0 and when the scheme has no CHP.
        C.dblCommunityCHPprice = If(fCHP, GetFuelUnitPrice(GetPrimaryFuelType(pData.PrimaryHeatingFuel2)), C.dblCommunityBoilerPrice)
        If C.dblCommunityCHPprice = 0 Then C.dblCommunityCHPprice = C.dblCommunityBoilerPrice
        C.dblCommunityBoilerWaterPrice = C.dblCommunityBoilerPrice
        C.dblCommunityCHPwaterPrice = C.dblCommunityCHPprice
        C.dblCommunityOnPeakPrice = GetFuelUnitPrice("Electricity (standard tariff)")
        C.dblCommunityOffPeakPrice = GetFuelUnitPrice("Electricity (7-hour off-peak)")
        C.dblCommunityPumpFanPrice = C.dblCommunityOnPeakPrice
        C.dblCommunityLightingEnergy = C.dblLightingEL

        If fCHP Then
            C.dblCommunityField89 = C.dblCommunityField87a * C.dblCommunityCHPprice * 0.01
            C.dblCommunityField90 = C.dblCommunityField87b * C.dblCommunityBoilerPrice * 0.01
            C.dblCommunityField91 = C.dblCommunityField86 * C.dblCommunityCHPwaterPrice * 0.01
            C.dblCommunityField92 = C.dblCommunityField87 * C.dblCommunityBoilerWaterPrice * 0.01
        Else
            C.dblCommunityField89 = C.dblCommunityField86 * C.dblCommunityCHPprice * 0.01
            C.dblCommunityField90 = C.dblCommunityField87 * C.dblCommunityBoilerPrice * 0.01
            C.dblCommunityField91 = C.dblCommunityField87a * C.dblCommunityCHPwaterPrice * 0.01
            C.dblCommunityField92 = C.dblCommunityField87b * C.dblCommunityBoilerWaterPrice * 0.01
        End If
        ' (93a-c) water heated by an electric immersion: kWh, then high- and low-rate cost
        If fImmersion Then
            C.dblCommunityField93a = C.dblField51
            Dim dblHigh As Double = 1
            ' Off-peak immersions are split by the off-peak fraction, capped at 1. Any other
            ' immersion is charged wholly at the standard price.
            If IsElectricImmersionOffPeak(pData.HotWaterHeatingType) Or Contains(pData.HotWaterHeatingType, "off-peak") Then
                dblHigh = Math.Min(1, GetOffPeakFraction(pData.PrimaryHeatingFuel, pData.HotWaterHeatingType, C.dblField41, GetOccupancy(C.dblField5)))
            End If
            C.dblCommunityField93b = C.dblCommunityField93a * dblHigh * C.dblCommunityOnPeakPrice * 0.01
            C.dblCommunityField93c = C.dblCommunityField93a * (1 - dblHigh) * C.dblCommunityOffPeakPrice * 0.01
        End If
        C.dblCommunityField93 = C.dblCommunityField91 + C.dblCommunityField92 + C.dblCommunityField93b + C.dblCommunityField93c
        ' The scheme fuel's standing charge is added in with the pump and fan cost.
        C.dblCommunityField94 = C.dblCommunityField88 * C.dblCommunityPumpFanPrice * 0.01 + dblStanding
        C.dblCommunityField94a = C.dblLightingEL * C.dblCommunityOnPeakPrice * 0.01
        C.dblCommunityField94b = C.dblCommunityField85 * GetFuelUnitPrice(strSecondaryFuel) * 0.01

        fOK = CalculateSAP_PV(pData, C, CO2, True) And CalculateSAP_MWT(pData, C, CO2, True) And CalculateSAP_HE(pData, C, CO2, True) _
            And CalculateSAP_NT(pData, C, CO2, dblUsedPriceNT, dblUsedCostNT, True)
        ' (95) electricity generated by the CHP plant for the dwelling's heat, (96) NT energy used
        If fCHP And pData.CHPHeatEfficiency > 0 Then C.dblCommunityField95 = (C.dblCommunityField86 + C.dblCommunityField87a) * pData.CHPElectricalEfficiency / pData.CHPHeatEfficiency
        C.dblCommunityField95a = C.dblField95aPV + C.dblField95aMWT + C.dblField95aHE + C.dblField95aNT
        C.dblCommunityField96 = C.dblField96NT
        C.dblCommunityField96a = dblUsedCostNT
        ' Generation is averaged into a price only when there is some, which avoids a division by
        ' zero.
        C.dblCommunityProducedPrice = If(C.dblField95PV + C.dblField95MWT + C.dblField95HE + C.dblField95NT > 0, C.dblCommunityField95a * 100 / (C.dblField95PV + C.dblField95MWT + C.dblField95HE + C.dblField95NT), 0.0)
        C.dblCommunityConsumedPrice = dblUsedPriceNT
        C.dblCommunityField97 = C.dblCommunityField89 + C.dblCommunityField90 + C.dblCommunityField93 + C.dblCommunityField94 + C.dblCommunityField94a + C.dblCommunityField94b _
            - C.dblCommunityField95a + C.dblCommunityField96a

        ' CO2 inputs: boiler efficiency, scheme fuels, CHP fuel and displaced electricity
        CO2.dblEfficiency = pData.BoilerEfficiency
        GetFuelFactors(strMainFuel, CO2.dblEmissionsMain, CO2.dblPrimaryEnergyMain)
        ' The scheme's main fuel factors serve for both space and water heat, and the second
        ' fuel's factors are copied to its water fields.
        GetFuelFactors(strMainFuel, CO2.dblEmissionsWater, CO2.dblPrimaryEnergyWater)
        GetFuelFactors(pData.PrimaryHeatingFuel2, CO2.dblEmissionsMain2, CO2.dblPrimaryEnergyMain2)
        CO2.dblEmissionsWater2 = CO2.dblEmissionsMain2 : CO2.dblPrimaryEnergyWater2 = CO2.dblPrimaryEnergyMain2
        GetFuelFactors("Electricity", CO2.dblEmissionsElectricity, CO2.dblPrimaryEnergyElectricity)
        GetFuelFactors(pData.PrimaryHeatingFuel2, CO2.dblEmissionsCHPfuel, CO2.dblPrimaryEnergyCHPfuel)
        GetFuelFactors("Electricity (displaced from grid)", CO2.dblEmissionsCHPelectricity, CO2.dblPrimaryEnergyCHPelectricity)
        CO2.dblEmissionsCHPwater = CO2.dblEmissionsMain : CO2.dblPrimaryEnergyCHPwater = CO2.dblPrimaryEnergyMain
        CO2.dblEmissionsCHPboiler = CO2.dblEmissionsMain : CO2.dblPrimaryEnergyCHPboiler = CO2.dblPrimaryEnergyMain
        CO2.dblLightingEnergy = C.dblLightingEL
        Return SAPRatingFromCost(C, C.dblCommunityField97, C.dblCommunityField98, C.dblCommunityField99, C.dblCommunityField100, C.intCommunityField100adjusted) And fOK
    End Function

    ''' <summary>
    ''' Section 11: ECF = deflator x total cost / (TFA + 45); SAP = 117 - 121 log10(ECF) when
    ''' ECF is 3.5 or more, else 100 - 13.95 ECF. The rating is at least 1, and is capped at 100
    ''' unless energy is generated.
    ''' </summary>
    Private Function SAPRatingFromCost(ByRef C As PhaseOutputs, ByVal dblTotalCost As Double, ByRef dblDeflator As Double, ByRef dblECF As Double, ByRef dblSAP As Double, ByRef intRating As Integer) As Boolean
        dblDeflator = GetEnergyCostDeflator()
        ' A missing deflator stops the rating with an error, and the rating fields are left unset.
        If dblDeflator <= 0 Then
            strErrorMessage = "The Energy Cost Deflator is missing from the fuel price table"
            strErrorFieldName = "EnergyCostDeflator"
            Return False
        End If
        ' For example, deflator 0.9, cost 600 and TFA 100 give 540 / 145 = 3.724.
        dblECF = dblDeflator * dblTotalCost / (C.dblField5 + 45)
        dblSAP = SAPFromECF(dblECF)
        Dim fGeneration As Boolean = (C.dblField95PV + C.dblField95MWT + C.dblField95HE + C.dblField95NT) > 0
        intRating = SAPRatingFromValue(dblSAP, fGeneration)
        C.EnergyCost = dblTotalCost
        C.SAPValue = dblSAP
        C.SAPrating = intRating
        C.SAPBand = GetSAPBand(intRating)
        Return True
    End Function

    Public Function SAPFromECF(ByVal dblECF As Double) As Double
        ' The log curve applies from ECF 3.5 upward, where it meets the straight line at about
        ' 51.2. ECF 3.724 gives 117 - 121 × 0.571 = 47.9, and ECF 2 gives 72.1.
        If dblECF >= 3.5 Then Return 117 - 121 * Math.Log10(dblECF)
        Return 100 - 13.95 * dblECF
    End Function

    Public Function SAPRatingFromValue(ByVal dblSAP As Double, ByVal fGeneration As Boolean) As Integer
        ' Values below MINIMUM_SAP are raised to it. Values above MAXIMUM_SAP are held at it only
        ' when nothing is generated.
        If dblSAP < MINIMUM_SAP Then Return MINIMUM_SAP
        If dblSAP > MAXIMUM_SAP And Not fGeneration Then Return MAXIMUM_SAP
        ' Halves round away from zero, so 47.5 becomes 48 rather than being rounded to even.
        Return CInt(Math.Round(dblSAP, 0, MidpointRounding.AwayFromZero))
    End Function

End Class
