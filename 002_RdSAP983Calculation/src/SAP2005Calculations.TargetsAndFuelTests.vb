' Computes a dwelling's target emission rate, grades its CO2 reduction into a level and a credit
' count, and tests zero-carbon criteria, with helpers that sort heating-system and fuel names and
' interpolate between two points. CalculateTER2005 overwrites the caller's SAP2005Data with fixed
' reference-dwelling values, reruns CalculateSAP2005 on them, and writes the TER figures to both
' the data and the PhaseOutputs. CalculateCSH needs DERValue and TERValue already set on the data.
' It also reads ZCpass, which CalculateZC sets, so CalculateZC must run first for the top band to
' be graded. With Option Compare Text, every string equality test below ignores case.
Option Compare Text
Option Explicit On

Partial Public Class SAP2005Calculations
    Inherits SQLInterface


    ''' <summary>
    ''' Builds the reference dwelling in place, because pData is ByRef and the caller sees every
    ''' overwrite. The assessed dwelling's heating types are saved first, since they pick the fuel
    ''' factor. The rewritten data then goes through CalculateSAP2005, and the per-m² emissions it
    ''' yields become TERValue. The returned flag is the result of CalculateSAP2005.
    ''' </summary>
    Public Function CalculateTER2005(ByRef pData As SAP2005Data, _
                                     ByRef pCalculations As PhaseOutputs) _
                                     As Boolean

        Dim dblEmissionsHeating, dblEmissionsLighting As Double
        Dim dblWindowDoorArea, dblDoorArea As Double
        Dim strPrimaryHeatingType, strPrimaryHeatingFuel, strPrimaryHeatingFuel2 As String
        Dim strSecondaryHeatingType, strHotWaterHeatingType As String
        Dim dblTotalFloorArea, dblRooflightArea As Double
        Dim dblTotalRoofArea As Double
        Dim dblWallArea As Double
        Dim dblHeatLoss As Double
        Dim dblFuelFactor As Double
        Dim blnResult, blnResult2 As Boolean
        Dim dblMaxPTLRate As Double
        Dim dblDefaultPTLA, dblDefaultPTLD As Double

        '=RdSAP2005!C14       Primary system Heating type
        '=RdSAP2005!C16       Primary system Fuel type
        '=RdSAP2005!C17       Secondary system Heating type
        '=RdSAP2005!C20       Water Heating Type

        strPrimaryHeatingType = pData.PrimaryHeatingType
        ' These copies keep the assessed dwelling's own systems. The reference values written
        ' further down replace the pData fields, and the fuel-factor choice and the Northern
        ' Ireland test must still see the originals.
        strPrimaryHeatingFuel = pData.PrimaryHeatingFuel
        strPrimaryHeatingFuel2 = pData.PrimaryHeatingFuel2
        strSecondaryHeatingType = pData.SecondaryHeatingType
        strHotWaterHeatingType = pData.HotWaterHeatingType

        '=SUM(RdSAP2005!$D$72:$D$91,RdSAP2005!$D$93:$D$95,RdSAP2005!$D$97,RdSAP2005!$D$98,RdSAP2005!$D$99)
        dblWindowDoorArea = _
            pData.WindowType1Area + _
            pData.WindowType2Area + _
            pData.WindowType3Area + _
            pData.WindowType4Area + _
            pData.WindowType5Area + _
            pData.WindowType6Area + _
            pData.WindowType7Area + _
            pData.WindowType8Area + _
            pData.RoofLightArea + _
            pData.Rooflight2Area + _
            pData.DoorType1Area + _
            pData.DoorType2Area + _
            pData.DoorType3Area

        ' Sum of the seven storey areas, which sets the opening allowance and the fan count. It is
        ' replaced after the SAP run by the run's own floor area, dblField5.
        dblTotalFloorArea = _
            pData.BasementFloorArea + _
            pData.GroundFloorArea + _
            pData.GroundFloor2Area + _
            pData.ExposedFloorArea + _
            pData.FirstFloorArea + _
            pData.SecondFloorArea + _
            pData.ThirdFloorArea

        ' A quarter of total floor area, used as the whole opening area of the reference dwelling.
        ' For example, 100 m² of floor gives 25 m² of openings.
        dblHeatLoss = dblTotalFloorArea * 0.25

        ' Fixed door area in m². It is taken out of the opening allowance, so window and door
        ' together come to exactly the quarter of floor area.
        dblDoorArea = 1.85

        ' Taken before the rooflight areas are zeroed below, because the wall and roof totals both
        ' use it.
        dblRooflightArea = pData.RoofLightArea + pData.Rooflight2Area

        '=IF(C32>=0.25*C35,C34,'+C54+C57+0.25*C35-C32)
        '=C36+C37
        '=C72+D33
        pData.WindowType1Area = dblHeatLoss - dblDoorArea
        ' Window 1 now carries the whole allowance less the door. For example, 25 − 1.85 = 23.15
        ' m². The other window slots are zeroed so that none of the assessed glazing remains.
        pData.WindowType2Area = 0
        pData.WindowType3Area = 0
        pData.WindowType4Area = 0
        pData.WindowType5Area = 0
        pData.WindowType6Area = 0
        pData.WindowType7Area = 0
        pData.WindowType8Area = 0

        ' Rooflights are removed as glazing, and their area is added back into the roof total
        ' below.
        pData.RoofLightArea = 0
        pData.Rooflight2Area = 0

        ' Door 1 takes the fixed 1.85 m² and the other doors are cleared.
        pData.DoorType1Area = dblDoorArea
        pData.DoorType2Area = 0
        pData.DoorType3Area = 0


        '=C54+C57+0.25*C35-C32
        dblWallArea = dblHeatLoss - dblWindowDoorArea


        '=RdSAP2005!C33-$C$33-D37-D40-D43
        pData.WallType1Area = _
            pData.WallType1Area + _
            pData.WallType2Area + _
            pData.WallType3Area + _
            pData.WallType4Area - _
            dblRooflightArea - dblWallArea
        ' All wall area is merged into wall 1 before walls 2–4 are zeroed, and the sum must read
        ' them first. Trace: walls 120 m², no rooflights, original openings 20 m², floor 100 m².
        ' The opening change is 25 − 20 = 5, so wall 1 = 120 − 0 − 5 = 115 m².
        pData.WallType2Area = 0
        pData.WallType3Area = 0
        pData.WallType4Area = 0


        ' The roof total includes the rooflight area, so former rooflights count as opaque roof.
        ' It is all placed on roof 1, and roofs 2–4 are zeroed.
        dblTotalRoofArea = _
            pData.RoofType1Area + _
            pData.RoofType2Area + _
            pData.RoofType3Area + _
            pData.RoofType4Area + _
            dblRooflightArea

        pData.RoofType1Area = dblTotalRoofArea
        pData.RoofType2Area = 0
        pData.RoofType3Area = 0
        pData.RoofType4Area = 0


        ' No chimneys or flues in the reference dwelling.
        pData.NoOfChimneys = 0

        pData.NoOfFlues = 0

        ' Fan count depends on the summed floor area. Above 80 m² gives 3, and exactly 80 m² or
        ' less gives 2.
        If dblTotalFloorArea > 80 Then
            pData.NoOfFansVents = 3
        Else
            pData.NoOfFansVents = 2
        End If


        pData.NoOfGasFires = 0

        ' Fixed shelter and thermal-bridging inputs. TBknown is False, with a y-value of 0.11.
        pData.NoOfShelteredSides = 2

        pData.TBknown = False

        pData.TBtype = "Calculated Value"

        pData.TBYValue = 0.11

        pData.VentilationType = "Natural"

        '=IF('J41=0,'J40=TRUE),$C$44,IF('J118=0,'J117=TRUE),MIN('J37,'J38,'J39),IF('J78=0,'J77=TRUE),$C$36,0)
        If pData.PressureTestAssumed = True Then
            ' Only the first true flag, taken in the order assumed, second test, first test,
            ' predicted, is acted on. Each branch sets its own rate field.
            pData.PressureTestAssumedLeakageRate = 10
        ElseIf pData.PressureTest2Present = True Then

            ' Threshold A for a second test is the first-test rate moved 75% of the way toward the
            ' design rate. For example, first test 12 and design 8 give 12 − 0.75 × 4 = 9.
            dblMaxPTLRate = pData.PressureTestLeakageRate - ((0.75) * (pData.PressureTestLeakageRate - pData.PressureTestDesignLeakageRate))
            ' Threshold B is the design rate plus 15%. For example, 8 gives 9.2.
            dblDefaultPTLD = pData.PressureTestDesignLeakageRate + ((0.15) * (pData.PressureTestDesignLeakageRate))
            ' The two thresholds are combined by Me.Maximum into the limit the second-test rate is
            ' checked against.
            dblDefaultPTLA = Me.Maximum(dblMaxPTLRate, dblDefaultPTLD)

            ' A first-test date after PRESSURE_RETEST_DATE sets the second-test rate to 10
            ' regardless of its value.
            If pData.PressureTestDate > DateValue(PRESSURE_RETEST_DATE) Then
                pData.PressureTest2LeakageRate = 10
            ElseIf pData.PressureTest2LeakageRate <= dblDefaultPTLA Then
                ' Otherwise, a second-test rate at or below the limit is raised to 10 when it is
                ' under 10. A rate above the limit keeps its measured value.
                If pData.PressureTest2LeakageRate < 10 Then
                    pData.PressureTest2LeakageRate = 10
                End If
            End If

        ElseIf pData.PressureTestPresent = True Then
            pData.PressureTestLeakageRate = 10
        ElseIf pData.PressureTestPredicted = True Then
            pData.PressureTestDesignLeakageRate = 10
        End If

        ' Average shading and 30 low-energy lights are fixed for the reference case.
        pData.Shading = "Average/unknown"

        pData.NoOfLowEnergyLights = 30

        ' Basement walls are rewritten only when a basement exists.
        If pData.BasementPresent = True Then
            pData.BasementWallUValue = 0.35
        End If

        ' Wall 1 becomes a U-value construction of 0.35. Walls 2–4 are marked N/A with zero U,
        ' matching their zeroed areas.
        pData.WallType1Construction = "U-Value"
        pData.WallType1UValue = 0.35

        pData.WallType2Construction = "N/A"
        pData.WallType2UValue = 0

        pData.WallType3Construction = "N/A"
        pData.WallType3UValue = 0

        pData.WallType4Construction = "N/A"
        pData.WallType4UValue = 0

        ' Window 1 gets the fixed reference glazing description, a U of 2, and the g-value from
        ' REFERENCE_WINDOW_GVALUE.
        pData.WindowType1Orientation = "West"
        pData.WindowType1Construction = "Dbl glazed, argon filled, low-E, 0.2"
        pData.WindowType1Frame = "Wood"
        pData.WindowType1AirGap = "16mm"
        pData.WindowType1Coating = "Hard"

        pData.WindowType1Source = WINDOW_SOURCE_LIST

        pData.WindowType1UValue = 2
        pData.WindowType1SolarTransmittanceFactor = REFERENCE_WINDOW_GVALUE


        '=N/A
        pData.WindowType2Orientation = "N/A"
        ' Window slots 2–8 and both rooflights are marked N/A with zero U-values, consistent with
        ' their zero areas set earlier.
        pData.WindowType2Construction = "N/A"
        pData.WindowType2Frame = "N/A"
        pData.WindowType2AirGap = "N/A"
        pData.WindowType2Coating = "N/A"
        pData.WindowType2Source = "N/A"
        pData.WindowType2UValue = 0

        pData.WindowType3Orientation = "N/A"
        pData.WindowType3Construction = "N/A"
        pData.WindowType3Frame = "N/A"
        pData.WindowType3AirGap = "N/A"
        pData.WindowType3Coating = "N/A"
        pData.WindowType3Source = "N/A"
        pData.WindowType3UValue = 0

        pData.WindowType4Orientation = "N/A"
        pData.WindowType4Construction = "N/A"
        pData.WindowType4Frame = "N/A"
        pData.WindowType4AirGap = "N/A"
        pData.WindowType4Coating = "N/A"
        pData.WindowType4Source = "N/A"
        pData.WindowType4UValue = 0

        pData.WindowType5Orientation = "N/A"
        pData.WindowType5Construction = "N/A"
        pData.WindowType5Frame = "N/A"
        pData.WindowType5AirGap = "N/A"
        pData.WindowType5Coating = "N/A"
        pData.WindowType5Source = "N/A"
        pData.WindowType5UValue = 0

        pData.WindowType6Orientation = "N/A"
        pData.WindowType6Construction = "N/A"
        pData.WindowType6Frame = "N/A"
        pData.WindowType6AirGap = "N/A"
        pData.WindowType6Coating = "N/A"
        pData.WindowType6Source = "N/A"
        pData.WindowType6UValue = 0

        pData.WindowType7Orientation = "N/A"
        pData.WindowType7Construction = "N/A"
        pData.WindowType7Frame = "N/A"
        pData.WindowType7AirGap = "N/A"
        pData.WindowType7Coating = "N/A"
        pData.WindowType7Source = "N/A"
        pData.WindowType7UValue = 0

        pData.WindowType8Orientation = "N/A"
        pData.WindowType8Construction = "N/A"
        pData.WindowType8Frame = "N/A"
        pData.WindowType8AirGap = "N/A"
        pData.WindowType8Coating = "N/A"
        pData.WindowType8Source = "N/A"
        pData.WindowType8UValue = 0


        pData.RooflightAngle = "N/A"
        pData.RooflightOrientation = "N/A"
        pData.RooflightConstruction = "N/A"
        pData.RooflightFrame = "N/A"
        pData.RooflightAirGap = "N/A"
        pData.RooflightCoating = "N/A"
        pData.RooflightSource = "N/A"
        pData.RoofLightUValue = 0

        pData.Rooflight2Angle = "N/A"
        pData.Rooflight2Orientation = "N/A"
        pData.Rooflight2Construction = "N/A"
        pData.Rooflight2Frame = "N/A"
        pData.Rooflight2AirGap = "N/A"
        pData.Rooflight2Coating = "N/A"
        pData.Rooflight2Source = "N/A"
        pData.Rooflight2UValue = 0

        ' Door 1 takes the same glazing description as window 1 and a U of 2. Doors 2 and 3 are
        ' cleared.
        pData.DoorType1Construction = "Dbl glazed, argon filled, low-E, 0.2"
        pData.DoorType1Frame = "Wood"
        pData.DoorType1AirGap = "16mm"
        pData.DoorType1Coating = "Hard"
        pData.DoorType1HalfGlazed = False
        pData.DoorType1Description = "N/A"
        pData.DoorType1UValue = 2

        pData.DoorType2Construction = "N/A"
        pData.DoorType2Frame = "N/A"
        pData.DoorType2AirGap = "N/A"
        pData.DoorType2Coating = "N/A"
        pData.DoorType2HalfGlazed = False
        pData.DoorType2Description = "N/A"
        pData.DoorType2UValue = 0

        pData.DoorType3Construction = "N/A"
        pData.DoorType3Frame = "N/A"
        pData.DoorType3AirGap = "N/A"
        pData.DoorType3Coating = "N/A"
        pData.DoorType3HalfGlazed = False
        pData.DoorType3Description = "N/A"
        pData.DoorType3UValue = 0

        ' A roof marked as having no heat loss keeps that marking, with case ignored. Any other
        ' roof 1 gets REFERENCE_ROOF_UVALUE.
        If pData.RoofType1Construction <> "No heat loss through roof" Then
            pData.RoofType1Construction = "U-Value"
            pData.RoofType1Finish = "N/A"
            pData.RoofType1UValue = REFERENCE_ROOF_UVALUE
        End If

        pData.RoofType2Construction = "N/A"
        pData.RoofType2Finish = "N/A"
        pData.RoofType2UValue = 0

        pData.RoofType3Construction = "N/A"
        pData.RoofType3Finish = "N/A"
        pData.RoofType3UValue = 0

        pData.RoofType4Construction = "N/A"
        pData.RoofType4Finish = "N/A"
        pData.RoofType4UValue = 0

        ' A basement floor, when present, gets U = 0.25.
        If pData.BasementPresent = True Then
            pData.BasementFloorUValue = 0.25
        End If


        ' The ground floor is rewritten to U = 0.25 unless it is marked as having no heat loss.
        If pData.GroundFloorInsulationType <> "No heat loss through floor" Then
            pData.GroundFloorInsulationType = "U-Value"
            pData.GroundFloorInsulationThickness = "N/A"
            pData.GroundFloorUValue = 0.25
        End If


        ' "N/A" marks an absent second ground floor or exposed floor. Only the floors present are
        ' rewritten to U = 0.25.
        If pData.GroundFloor2InsulationType <> "N/A" Then
            pData.GroundFloor2InsulationType = "U-Value"
            pData.GroundFloor2InsulationThickness = "N/A"
            pData.GroundFloor2UValue = 0.25
        End If

        If pData.ExposedFloorInsulationType <> "N/A" Then
            pData.ExposedFloorInsulationType = "U-Value"
            pData.ExposedFloorInsulationThickness = "N/A"
            pData.ExposedFloorUValue = 0.25
        End If

        ' Replaces the heating with a local gas boiler at efficiency 78. The assessed values
        ' survive only in the copies taken at the top.
        pData.PrimaryHeatingType = "Local boiler/heat source"
        pData.PrimaryHeatingFuel2 = "N/A"
        pData.PrimaryHeatingFuel = "Gas"

        pData.BoilerManufacturer = "Unknown"
        pData.BoilerModel = "Unknown"
        pData.BoilerVersion = "Unknown"
        pData.BoilerSelect = "Manufacturers Declared Value"

        pData.BoilerEfficiency = 78

        pData.BoilerType = "Gas boilers Pre 1998, fan assisted flue"
        pData.BoilerOptions = "Condensing"
        pData.HetasApproved = False

        pData.PrimaryHeatingGroup = 1

        pData.NoOfPumpsHeated = 1
        pData.NoOfPumpsUnheated = 0
        pData.OilPumpType = "N/A"

        ' AS if new boiler installed alreaady has flue fan, to stop if getting second one
        pData.FanAssistedPresent = True
        pData.NoOfFanAssisted = 1
        pData.NoOfWarmAir = 0
        pData.CompensatorPresent = False
        pData.IntegratedThermalStorePresent = False
        pData.HotWaterThermalStorePresent = False
        pData.UnderfloorHeatingType = "None"
        ' Fixed controls are set, and community and CHP inputs are zeroed.
        pData.HeatingSystemControlType = "Prog + roomstat + TRVs"
        pData.MainsDistributionType = "N/A"
        pData.CHPfraction = 0
        pData.CHPElectricalEfficiency = 0
        pData.CHPHeatEfficiency = 0


        ' Secondary heating becomes electric panel or radiant emitters. Gas-fire fields are
        ' cleared, with efficiency set to 100.
        pData.SecondaryHeatingType = "Electricity"

        pData.GasFireSelect = GASFIRE_SOURCE_LIST
        pData.GasFireManufacturer = "N/A"
        pData.GasFireModel = "N/A"
        pData.GasFireTestMethod = "N/A"

        pData.GasFireEfficiency = 100


        pData.SecondaryHeatingSubType = "Panel, conv or radiant emitters"

        ' Hot water becomes a 150 L cylinder with 35 mm factory insulation, a cylinder thermostat
        ' and a timer.
        pData.HotWaterHeatingType = "Cylinder"
        pData.CylinderPresent = True
        pData.CylinderStatPresent = True
        pData.TimerPresent = True
        pData.HotWaterVolume = "Other"
        pData.OtherHotWaterVolume = 150
        pData.WinterOperatingTemperature = "N/A"
        pData.HotWaterStorageLossFactor = 0
        pData.HotWaterInsulationThickness = "Other"
        pData.OtherHotWaterInsulationThickness = 35
        pData.HotWaterInsulationType = "Factory insulated"
        pData.StorageCombinationBoiler = "N/A"
        pData.ThermalStoreCPSUairingCupboard = False

        ' Solar, DHW-only, immersion and community hot-water features are all switched off.
        pData.HotWaterSystemType = "Boiler, un-ins prim, cyl stat"
        pData.KeepHotFacility = "N/A"
        pData.SummerImmersionPresent = False
        pData.SolarHeatingPresent = False
        pData.SolarHeatingHeatPumpPresent = False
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

        ' The fuel factor comes from the saved original types and from factors already in
        ' pCalculations on entry, read before this run. Local boiler: gas secondary gives field
        ' 102, gas or heat-exchanger hot water gives field 103, and otherwise field 101. Community
        ' boilers or heat pump give field 105. CHP, waste heat or geothermal give field 103 for
        ' gas or landfill biogas, and otherwise field 113. Any other type leaves the factor at 0.
        If strPrimaryHeatingType = "Local boiler/heat source" Then

            If strSecondaryHeatingType = "Gas" Then
                dblFuelFactor = pCalculations.dblField102Factor
            ElseIf Contains(strHotWaterHeatingType, "Gas") Or Contains(strHotWaterHeatingType, "Heat exchanger") Then
                dblFuelFactor = pCalculations.dblField103Factor
            Else
                dblFuelFactor = pCalculations.dblField101Factor
            End If

        ElseIf IsCommunityBoilers(strPrimaryHeatingType) Then

            dblFuelFactor = pCalculations.dblField105Factor

        ElseIf IsCHP(strPrimaryHeatingType) Then

            If strPrimaryHeatingFuel2 = "Gas" Or strPrimaryHeatingFuel2 = "Biogas (landfill)" Then
                dblFuelFactor = pCalculations.dblField103Factor
            Else
                dblFuelFactor = pCalculations.dblField113Factor
            End If


        End If


        ' Runs the full SAP calculation on the rewritten reference data. Its outputs land in
        ' pCalculations.
        blnResult = CalculateSAP2005(pData, pCalculations, True)

        ' From here the divisor is the floor area computed by the run.
        dblTotalFloorArea = pCalculations.dblField5

        If IsCHP(pData.PrimaryHeatingType) Then
            dblEmissionsHeating = pCalculations.dblField115 / dblTotalFloorArea
            dblEmissionsLighting = pCalculations.dblField116 / dblTotalFloorArea
        Else
            ' Heating emissions are fields 107 plus 108 per m². Lighting emissions are field 109
            ' per m².
            dblEmissionsHeating = (pCalculations.dblField107 + pCalculations.dblField108) / dblTotalFloorArea
            dblEmissionsLighting = pCalculations.dblField109 / dblTotalFloorArea
        End If


        ' ='physical parameters'!$H$12
        Const dblEmissionsTerm As Double = 0.194
        Dim dblEmissionsNatGas As Double


        ' FuelFactor = √(factor ÷ 0.194), floored at 1 and rounded to 2 places. For example, 0.25
        ' gives √1.2887 ≈ 1.135, which rounds to 1.14. A factor of 0 or 0.17 gives a root below 1,
        ' so the result is 1.
        pCalculations.FuelFactor = Math.Sqrt(dblFuelFactor / dblEmissionsTerm)
        If pCalculations.FuelFactor < 1 Then pCalculations.FuelFactor = 1
        pCalculations.FuelFactor = Math.Round(pCalculations.FuelFactor, 2)

        '=C126/$C$122*(1-$C$128)*((1.14*C125*$C$123)+C124)

        dblEmissionsNatGas = 0.2

        ' TER = (heating × FuelFactor + lighting) × (1 − 0.2). For example, heating 20, lighting 2
        ' and FuelFactor 1.14 give (22.8 + 2) × 0.8 = 19.84. "Scotland" gives 0, and any other
        ' region leaves TERValue as it was on entry.
        If pData.BRegsRegion = "England and Wales" Then
            pData.TERValue = ((dblEmissionsHeating * pCalculations.FuelFactor) + dblEmissionsLighting) * (1 - dblEmissionsNatGas)
        ElseIf pData.BRegsRegion = "Northern Ireland" Then
            ' Northern Ireland uses the same formula when the original primary fuel is gas or
            ' wood, or when the hot water is gas. Other cases apply an extra 1.14 to heating. For
            ' example, 20 × 1.14 × 1.14 = 25.992, and (25.992 + 2) × 0.8 = 22.39.
            If strPrimaryHeatingFuel = "Gas" Or strPrimaryHeatingFuel = "Wood logs" Or strPrimaryHeatingFuel = "Wood pellets" Or strPrimaryHeatingFuel = "Wood chips" Or strPrimaryHeatingFuel = "Dual fuel (mineral and wood)" _
                        Or Me.IsGasInstantaneous(strHotWaterHeatingType) Or strHotWaterHeatingType = "Gas back boiler" Then
                pData.TERValue = ((dblEmissionsHeating * pCalculations.FuelFactor) + dblEmissionsLighting) * (1 - dblEmissionsNatGas)
            Else
                pData.TERValue = ((1.14 * dblEmissionsHeating * pCalculations.FuelFactor) + dblEmissionsLighting) * (1 - dblEmissionsNatGas)
            End If
        ElseIf pData.BRegsRegion = "Scotland" Then
            pData.TERValue = 0
        End If


        ' The rating is the TER rounded to 2 places. Both values are then copied into the
        ' calculation outputs.
        pData.TERRating = Math.Round(pData.TERValue, 2)

        pCalculations.EmissionsHeating = dblEmissionsHeating
        pCalculations.EmissionsLighting = dblEmissionsLighting
        pCalculations.TERValue = pData.TERValue
        pCalculations.TERRating = pData.TERRating

        ' The rounded rating is passed on to SetTargetEmissionRate.
        blnResult2 = Me.SetTargetEmissionRate(pCalculations.TERRating)

        Return blnResult

    End Function

    ''' <summary>
    ''' Grades the percentage CO2 cut of DER against TER. Int floors the value, and a zero DER or
    ''' TER leaves it at 0. For example, DER 15 and TER 20 give (1 − 0.75) × 100 = 25. A DER above
    ''' TER gives a negative cut, which falls below every band.
    ''' </summary>
    Public Function CalculateCSH(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs) As Boolean
        '=IF('physical parameters'!$L$19=1,($H$20-$H$18)*100/$H$20,0)
        Dim blnOK As Boolean = True
        Dim intCO2 As Integer = 0
        Dim intCSH As Integer = 0
        Dim intSHcredits As Integer = 0

        ' Only the region "England and Wales" is graded, with case ignored. Any other region leaves
        ' level, credits and reduction at 0.
        If Energy.BRegsRegion = "England and Wales" Then

            If Energy.DERValue <> 0 And Energy.TERValue <> 0 Then
                intCO2 = CInt(Int((1 - Energy.DERValue / Energy.TERValue) * 100))
            End If

            ' Level bands run upward from the constant TARGET_PRESSURE_TEST_LEAKAGE_RATE: 1 below
            ' 18, 2 for 18–24, 3 for 25–43, and 4 from 44 up to MAXIMUM_SAP. At or above
            ' MAXIMUM_SAP the level is 5, or 6 when ZCpass is set. For example, 25 gives level 3.
            If intCO2 < TARGET_PRESSURE_TEST_LEAKAGE_RATE Then
                intCSH = 0
            ElseIf intCO2 >= TARGET_PRESSURE_TEST_LEAKAGE_RATE And intCO2 < 18 Then
                intCSH = 1
            ElseIf intCO2 >= 18 And intCO2 < 25 Then
                intCSH = 2
            ElseIf intCO2 >= 25 And intCO2 < 44 Then
                intCSH = 3
            ElseIf intCO2 >= 44 And intCO2 < MAXIMUM_SAP Then
                intCSH = 4
            ElseIf intCO2 >= MAXIMUM_SAP Then
                If Not Energy.ZCpass Then
                    intCSH = 5
                Else
                    intCSH = 6
                End If

            End If

            ' Credit bands are inclusive ranges rising with the cut. For example, 25 falls in
            ' 22–25 and earns 4 credits. At or above MAXIMUM_SAP the credits are 14, or
            ' ASSUMED_PRESSURE_TEST_LEAKAGE_RATE when ZCpass is set.
            If intCO2 < TARGET_PRESSURE_TEST_LEAKAGE_RATE Then
                intSHcredits = 0
            ElseIf intCO2 >= TARGET_PRESSURE_TEST_LEAKAGE_RATE And intCO2 <= 13 Then
                intSHcredits = 1
            ElseIf intCO2 >= 14 And intCO2 <= 17 Then
                intSHcredits = 2
            ElseIf intCO2 >= 18 And intCO2 <= SAP_NO_OF_IMPROVEMENT_ROWS Then
                intSHcredits = 3
            ElseIf intCO2 >= 22 And intCO2 <= 25 Then
                intSHcredits = 4
            ElseIf intCO2 >= 26 And intCO2 <= 30 Then
                intSHcredits = 5
            ElseIf intCO2 >= 31 And intCO2 <= 36 Then
                intSHcredits = 6
            ElseIf intCO2 >= 37 And intCO2 <= 43 Then
                intSHcredits = 7
            ElseIf intCO2 >= 44 And intCO2 <= 51 Then
                intSHcredits = 8
            ElseIf intCO2 >= 52 And intCO2 <= 59 Then
                intSHcredits = 9
            ElseIf intCO2 >= TARGET_BOILER_EFFICIENCY_OIL_ROOM_HEATER And intCO2 <= 68 Then
                intSHcredits = 10
            ElseIf intCO2 >= 69 And intCO2 <= REFERENCE_BOILER_EFFICIENCY Then
                intSHcredits = 11
            ElseIf intCO2 >= 79 And intCO2 <= 88 Then
                intSHcredits = 12
            ElseIf intCO2 >= 89 And intCO2 <= 99 Then
                intSHcredits = 13
            ElseIf intCO2 >= MAXIMUM_SAP Then
                If Not Energy.ZCpass Then
                    intSHcredits = 14
                Else
                    intSHcredits = ASSUMED_PRESSURE_TEST_LEAKAGE_RATE
                End If
            End If
        End If

        ' The level goes to both the data and the outputs. The cut and the credits go to the
        ' outputs only, and the method always returns True.
        Energy.CSH = intCSH

        Calculations.CO2reduction = intCO2

        Calculations.CSH = intCSH

        Calculations.SHcredits = intSHcredits

        Return blnOK
    End Function

    ''' <summary>
    ''' Calculations must already hold a completed run, because dblField5 and dblField38 are read
    ''' from it. CalculationsDER supplies the DER-run emissions. The result sets Energy.ZCpass,
    ''' which CalculateCSH reads. The return is False only when the emissions-factor lookup fails.
    ''' </summary>
    Public Function CalculateZC(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef CalculationsDER As PhaseOutputs) As Boolean
        Dim blnOK As Boolean = True

        Dim dblFa As Double
        Dim strSQL As String
        Dim dblTFA As Double
        Dim ZCvalueCO2 As Object = Nothing

        If Energy.ZCpresent Then

            Calculations.ZC1 = Energy.DERValue

            dblTFA = Calculations.dblField5

            ' Fa is 1.464 below 43 m². Otherwise it is 2.844 × (1 − e^(−0.000391·TFA²)). For
            ' example, 100 m² gives 2.844 × (1 − e^(−3.91)) ≈ 2.787.
            If dblTFA < 43 Then
                dblFa = 1.464
            Else
                dblFa = 2.844 * (1 - Math.Exp(-0.000391 * (dblTFA ^ 2)))
            End If

            ' The floor-area term per m². With TFA = 100 and Fa ≈ 2.787: (99.9 × 278.7^0.4714 −
            ' 326.7 + 89.8 + 72.65) / 100 ≈ 12.55.
            Calculations.ZC2 = ((99.9 * ((dblTFA * dblFa) ^ 0.4714) - (3.267 * dblTFA) + (32.23 * dblFa) + 72.65) / dblTFA)

            Calculations.ZC3 = Calculations.ZC1 + Calculations.ZC2

            ' Equals this run's DERValue minus the DER run's DERValue.
            Calculations.ZC4 = (-(CalculationsDER.DERValue - Calculations.DERValue))


            ' Biomass or landfill-biogas heat, from community DHW-only CHP or from the primary
            ' scheme, contributes field 107 or field 115 of the DER run per m². Any other case
            ' adds 0.
            If IsCommunityBoilers(Energy.PrimaryHeatingType) And Energy.DHWonlyType = "Community DHW only - CHP" And (Energy.DHWonlyFuel = "Biomass" Or Energy.DHWonlyFuel = "Biogas (landfill)") Then
                Calculations.ZC5 = CalculationsDER.dblField107 / dblTFA

            ElseIf Energy.PrimaryHeatingType = "Local boiler/heat source" And Energy.DHWonlyType = "Community DHW only - CHP" And (Energy.DHWonlyFuel = "Biomass" Or Energy.DHWonlyFuel = "Biogas (landfill)") Then
                Calculations.ZC5 = CalculationsDER.dblField107 / dblTFA

            ElseIf (Energy.PrimaryHeatingType = "Community scheme - boilers" Or Me.IsCHP(Energy.PrimaryHeatingType)) And (Energy.PrimaryHeatingFuel2 = "Biomass" Or Energy.PrimaryHeatingFuel2 = "Biogas (landfill)") Then
                Calculations.ZC5 = CalculationsDER.dblField115 / dblTFA
            Else
                Calculations.ZC5 = 0
            End If


            Calculations.ZC6 = Energy.ZCelectricity

            Const strSearchField As String = "EmissionsFactor"
            Const strEnergyTable As String = "983 RdSAP2005-SAP - CO2 Emissions"
            Dim strCriteria As String

            strCriteria = "Electricity (displaced from grid)"

            strSQL = "FuelType = " & Me.sqlText(strCriteria)

            ' Looks up the grid-displaced electricity factor from the CO2 emissions table. A
            ' failed lookup sets the factor to 0 and makes the method return False.
            blnOK = Me.sqlFindField(strEnergyTable, strSearchField, ZCvalueCO2, strSQL, Nothing)

            If blnOK Then
                Calculations.ZCfactor = CDbl(ZCvalueCO2)
            Else
                Calculations.ZCfactor = 0
            End If

            ' Electricity is offset at the looked-up factor. For example, 10 units at 0.5 gives
            ' ZC7 = −5.
            Calculations.ZC7 = -Calculations.ZC6 * Calculations.ZCfactor

            Calculations.ZC8 = Calculations.ZC3 + Calculations.ZC4 + Calculations.ZC5 + Calculations.ZC7

            ' The dwelling passes only when all three tests hold: field 38 ≤ 0.8, ZC1 ≤ 0 and the
            ' total ZC8 ≤ 0.
            Calculations.ZCpassHLP = (Calculations.dblField38 <= 0.8)
            Calculations.ZCpassDER = (Calculations.ZC1 <= 0)
            Calculations.ZCpassCO2 = (Calculations.ZC8 <= 0)

            Calculations.ZCpass = Calculations.ZCpassHLP And Calculations.ZCpassDER And Calculations.ZCpassCO2
            Energy.ZCpass = Calculations.ZCpass

        Else

            ' Without zero-carbon data, every term is zeroed and every pass flag is False, so
            ' CalculateCSH cannot award its higher top-band grades.
            Calculations.ZC1 = 0
            Calculations.ZC2 = 0
            Calculations.ZC3 = 0
            Calculations.ZC4 = 0
            Calculations.ZC5 = 0
            Calculations.ZC6 = 0
            Calculations.ZCfactor = 0
            Calculations.ZC7 = 0
            Calculations.ZC8 = 0

            Calculations.ZCpassHLP = False
            Calculations.ZCpassDER = False
            Calculations.ZCpassCO2 = False

            Calculations.ZCpass = False
            Energy.ZCpass = False

        End If

        Return blnOK
    End Function

    ''' <summary>
    ''' Linear interpolation, clamped to the end values outside the index range. Because equal
    ''' bounds are caught by the first test, there is no division by zero.
    ''' </summary>
    Public Function InterPolate(ByVal dblLowerIndex As Double, _
                            ByVal dblUpperIndex As Double, _
                                ByVal dblIndex As Double, _
                                    ByVal dblLowerValue As Double, _
                                         ByVal dblUpperValue As Double) _
                                         As Double

        Dim dblGap As Double
        Dim dblValue As Double
        Dim dblPer100 As Double
        Dim dblIndexGap As Double
        Dim dblIndexGapPercent100 As Double
        Dim dblGapPercent100 As Double

        If dblIndex <= dblLowerIndex Then
            dblValue = dblLowerValue
        ElseIf dblIndex >= dblUpperIndex Then
            dblValue = dblUpperValue
        Else
            ' Trace with indexes 10 to 20, index 15 and values 100 to 200. The span is 10 and the
            ' distance to the upper index is 5, leaving 5 covered. The ratio 10 / 5 = 2 gives 50
            ' per hundred. Then 50 × 100 / 100 = 50, plus 100 gives 150.
            dblIndexGap = (dblUpperIndex - dblLowerIndex)
            dblIndexGapPercent100 = (dblUpperIndex - dblIndex)
            dblGapPercent100 = (dblIndexGap - dblIndexGapPercent100)
            dblIndexGapPercent100 = dblIndexGap / dblGapPercent100
            dblPer100 = 100 / dblIndexGapPercent100
            dblGap = (dblUpperValue - dblLowerValue)
            dblValue = (dblPer100 * dblGap) / 100
            dblValue = dblValue + dblLowerValue

        End If

        Return dblValue

    End Function


    ''' <summary>
    ''' True for the five community scheme types. IsCommunityBoilers and IsCHP below split these
    ''' five between them.
    ''' </summary>
    Public Function IsCommunity(ByVal strType As String) As Boolean

        If strType = "Community scheme - boilers" Or
                    strType = "Community scheme - heat pump" Or
                    strType = "Community scheme - CHP" Or
                    strType = "Community scheme - waste heat" Or
                    strType = "Community scheme - geothermal" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsCommunityBoilers(ByVal strType As String) As Boolean

        If strType = "Community scheme - boilers" Or
                    strType = "Community scheme - heat pump" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsCHP(ByVal strType As String) As Boolean

        If strType = "Community scheme - CHP" Or
                    strType = "Community scheme - waste heat" Or
                    strType = "Community scheme - geothermal" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The community types without the heat-pump scheme.
    ''' </summary>
    Public Function IsCommunityNotHeatPump(ByVal strType As String) As Boolean

        If strType = "Community scheme - boilers" Or
                    strType = "Community scheme - CHP" Or
                    strType = "Community scheme - waste heat" Or
                    strType = "Community scheme - geothermal" Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Function IsCHPFuelInvalid(ByVal strFuel As String) As Boolean

        ' Comparing a String with Nothing through = treats Nothing as an empty string, so both
        ' null and empty count as invalid, as do "N/A" and "None".
        If strFuel = Nothing Or strFuel = "N/A" Or strFuel = "None" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsBoilerFuelInvalid(ByVal strFuel As String) As Boolean

        ' Unlike the CHP test, "None" is accepted as a boiler fuel here.
        If strFuel = Nothing Or strFuel = "N/A" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsBoilerFuelValid(ByVal strFuel As String) As Boolean

        Return Not IsBoilerFuelInvalid(strFuel)

    End Function


    Public Function IsGasOil(ByVal strFuel As String) As Boolean
        If strFuel = "Gas" Or strFuel = "LPG" Or strFuel = "Oil" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsSolidFuel(ByVal strFuel As String) As Boolean

        ' Eight fuels count as solid. "Dual fuel (mineral and wood)" is matched here but by
        ' neither IsMineral nor IsWood.
        If strFuel = "Anthracite grains" _
            Or strFuel = "Anthracite nuts" _
            Or strFuel = "Smokeless fuel" _
            Or strFuel = "House coal" _
            Or strFuel = "Wood logs" _
            Or strFuel = "Wood chips" _
            Or strFuel = "Wood pellets" _
            Or strFuel = "Dual fuel (mineral and wood)" _
                                Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsMineral(ByVal strFuel As String) As Boolean

        If strFuel = "Anthracite grains" _
            Or strFuel = "Anthracite nuts" _
            Or strFuel = "Smokeless fuel" _
                Or strFuel = "House coal" _
                                Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsWood(ByVal strFuel As String) As Boolean

        ' Logs and chips must match exactly, while pellets go through Contains.
        If strFuel = "Wood logs" _
                Or Contains(strFuel, "Wood pellets") _
                Or strFuel = "Wood chips" _
                                Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function IsElectric(ByVal strFuel As String) As Boolean
        ' Decided by Contains on "Electricity" rather than by equality.
        Return Contains(strFuel, "Electricity")
    End Function


End Class
