' Works out which of four add-on upgrades (low-energy lighting, solar water heating, solar panels,
' a wind turbine) improve a dwelling's rating, and records each one's results and costs in the
' improvements and energy-use records. CalculateImprovementMeasures changes two working copies of
' the dwelling in step, rates each with CalculateSAP2009, and keeps or undoes each upgrade before
' trying the next. CalculateEnergyUse turns a rated dwelling and its calculation fields into
' rounded energy, CO2 and cost figures. The shared UseLatestFuelPrices flag is switched before
' every rating run and must end False. Option Compare Text makes all string tests here
' case-insensitive, including the dwelling-type and status comparisons.
Option Compare Text

Imports System.Data.OleDb
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Windows.Forms
Imports Aspose.Pdf.Kit
Imports RdSAP2009.DataCollection
Imports RdSAP2009.DefaultData
Imports RdSAP2009.Validation
Imports RdSAP2009.ExtensionMethods
Imports RdSAP2009.RdSAP2012Specification

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Tests lighting, solar water heating, solar panels and a wind turbine, in that order. Each
    ''' kept upgrade stays in Energy_Enhanced and Energy_Normal2, so later measures are judged on
    ''' top of earlier ones. Energy_Enhanced is rated with UseLatestFuelPrices False and decides
    ''' whether a measure is kept. Energy_Normal2 is run with it True and gives cost savings and
    ''' energy use. Returns the result of the last calculation run inside a measure, or True if no
    ''' measure was tried.
    ''' Lighting and solar water heating are tried only when they come in unrated: the RdSAP driver
    ''' rates them in their letter places and hands in the dwelling with them.
    ''' </summary>
    Public Function CalculateImprovementMeasures(ByRef Energy_Normal As SAP2009Data, ByRef Energy_Enhanced As SAP2009Data, ByRef Calculations_Enhanced As SAP2009Calc, ByRef IM As SAP2009Improvements, ByRef EnergyUse As SAP2009EnergyUse, ByRef Calculations_Enhanced2 As SAP2009Calc) As Boolean

        ' Energy_Current holds Energy_Normal rated with latest fuel prices; it feeds only the
        ' baseline energy-use figures and is not changed by any measure.
        Dim Energy_Current As New SAP2009Data
        Dim Energy_Normal2 As New SAP2009Data
        Dim Calculations_Current As New SAP2009Outputs.SAP2009Calc

        ' Before/After and the two Calculations_Type fields are saved just before each measure is
        ' applied, and are assigned back when that measure is not kept.
        Dim Energy_Type1_Before As New SAP2009Data
        Dim Energy_Type1_After As New SAP2009Data
        Dim Calculations_Type1 As SAP2009Outputs.SAP2009Calc
        Dim Calculations_Type2 As SAP2009Outputs.SAP2009Calc
        Dim hasGasCombiBoiler As Boolean
        Dim dblEfficiency1 As Double
        Dim dblEfficiency2 As Double
        Dim dblDefVol_Heded As Double
        Dim dblVol_Reduced As Double
        Dim dblLoss_Adjusted As Double
        Dim dblVol_Heded As Double
        Dim blnResult As Boolean

        hasGasCombiBoiler = False

        dblVol_Heded = 0
        dblDefVol_Heded = 0
        blnResult = True
        ' A non-empty E_Status on entry means lighting and solar water heating were already rated
        ' by the caller, so both blocks below are skipped and their IM fields are left exactly as
        ' handed in.
        Dim fENRated As Boolean = IM.E_Status <> vbNullString

        ' strCalculationType is shared with the rest of the class and is not reset on return, so
        ' later calculations on this object still see "SAPi".
        strCalculationType = "SAPi"

        ' The flag must be set before each CalculateSAP2009 call because the calculation reads it
        ' at run time; the order False, then True is repeated in every measure below.
        UseLatestFuelPrices = False

        'Record the results of the EPC prior to the IMs being recommended.
        'This is used as the basis to determine which IMs will be modelled. 
        CalculateSAP2009(Energy_Enhanced, Calculations_Enhanced, sapCalculationType.sapCalculationType_SAP, False)

        'Use latest fuel prices just to calculate the IMs
        UseLatestFuelPrices = True

        'In models case the iterations of the calculation has caused the results to change even with no
        'improvement measures so ensure that the base calculation is retained: the dwelling handed in.
        Energy_Normal2 = Energy_Enhanced
        CalculateSAP2009(Energy_Normal2, Calculations_Enhanced2, sapCalculationType.sapCalculationType_SAP, False)

        ' Energy_Normal is rated here after the flag was set True, so the three baseline
        ' energy-use records below are all priced with the latest fuel prices.
        Energy_Current = Energy_Normal
        CalculateSAP2009(Energy_Current, Calculations_Current, sapCalculationType.sapCalculationType_SAP, False)

        ' Record the energy efficiency results and CO2 emissions of the measures.

        IM.Current_SAPvalue = Energy_Enhanced.SAPValue
        IM.Current_SAPrating = Energy_Enhanced.SAPrating
        IM.Current_SAPband = Energy_Enhanced.SAPBand
        IM.Current_EIvalue = Energy_Enhanced.EIValue
        IM.Current_EIrating = Energy_Enhanced.EIRating
        IM.Current_EIband = Energy_Enhanced.EIBand

        ' Potential and Enhanced start equal to Current; a kept measure overwrites them later, so
        ' with no kept measure all three sets match.
        IM.Potential_SAPvalue = Energy_Enhanced.SAPValue
        IM.Potential_SAPrating = Energy_Enhanced.SAPrating
        IM.Potential_SAPband = Energy_Enhanced.SAPBand
        IM.Potential_EIvalue = Energy_Enhanced.EIValue
        IM.Potential_EIrating = Energy_Enhanced.EIRating
        IM.Potential_EIband = Energy_Enhanced.EIBand

        ' Of the four measures, only lighting rewrites Potential; Enhanced is rewritten by every
        ' kept measure, so it ends as the rating with all kept measures in place.
        IM.Enhanced_SAPvalue = Energy_Enhanced.SAPValue
        IM.Enhanced_SAPrating = Energy_Enhanced.SAPrating
        IM.Enhanced_SAPband = Energy_Enhanced.SAPBand
        IM.Enhanced_EIvalue = Energy_Enhanced.EIValue
        IM.Enhanced_EIrating = Energy_Enhanced.EIRating
        IM.Enhanced_EIband = Energy_Enhanced.EIBand

        'Calculate the current energy use. This is an iteration of the full calculation which ensures that the 
        'Current result is consistent with the Potential result in the event of an improvement being carried out.
        CalculateEnergyUse(Energy_Current, Calculations_Current, EnergyUse.Current_EnergyUse, EnergyUse.Current_CO2Emissions, EnergyUse.Current_LightingCost, EnergyUse.Current_HeatingCost, EnergyUse.Current_HWCost)
        'Calculate the energy use using the latest fuel prices.
        CalculateEnergyUse(Energy_Current, Calculations_Current, EnergyUse.Potential_EnergyUse, EnergyUse.Potential_CO2Emissions, EnergyUse.Potential_LightingCost, EnergyUse.Potential_HeatingCost, EnergyUse.Potential_HWCost)
        'Calculate the enhanced energy use with no improvements.
        CalculateEnergyUse(Energy_Current, Calculations_Current, EnergyUse.Enhanced_EnergyUse, EnergyUse.Enhanced_CO2Emissions, EnergyUse.Enhanced_LightingCost, EnergyUse.Enhanced_HeatingCost, EnergyUse.Enhanced_HWCost)
        'v8 v9.3
        If Not fENRated And Energy_Normal.PercentLowEnergyLights < intColWidthALTAZO Then

            ' Saves both working copies and their calculation objects so the lighting upgrade can
            ' be undone if its gain is too small.
            Energy_Type1_Before = Energy_Enhanced
            Energy_Type1_After = Energy_Normal2
            Calculations_Type1 = Calculations_Enhanced
            Calculations_Type2 = Calculations_Enhanced2

            ' Every light becomes low-energy in both copies, so the Enhanced and Normal2 runs
            ' model the same upgrade.
            Energy_Enhanced.NoOfLowEnergyLights = Energy_Enhanced.NoOfLights
            Energy_Enhanced.PercentLowEnergyLights = 100
            Energy_Normal2.NoOfLowEnergyLights = Energy_Normal2.NoOfLights
            Energy_Normal2.PercentLowEnergyLights = 100

            ' The keep/reject test uses the rating priced with UseLatestFuelPrices False; the True
            ' run only feeds the cost saving.
            UseLatestFuelPrices = False

            blnResult = CalculateSAP2009(Energy_Enhanced, Calculations_Enhanced, sapCalculationType.sapCalculationType_SAP, False)

            UseLatestFuelPrices = True

            blnResult = CalculateSAP2009(Energy_Normal2, Calculations_Enhanced2, sapCalculationType.sapCalculationType_SAP, False)

            'v8 v9.3
            If Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue >= 0.45 Then
                ' Lighting uses a lower threshold than the other measures (0.45 against 0.95): a
                ' rise from 60.30 to 60.80 is 0.50 and is kept, while 60.30 to 60.70 is 0.40 and
                ' is undone.
                IM.E_Status = "R"
            Else
                ' Assigning the saved Before/After values back means the next measure is tested
                ' against the dwelling without this upgrade.
                IM.E_Status = "SITS"
                Energy_Enhanced = Energy_Type1_Before
                Energy_Normal2 = Energy_Type1_After
                Calculations_Enhanced = Calculations_Type1
                Calculations_Enhanced2 = Calculations_Type2
            End If

        ElseIf Not fENRated And Energy_Normal.PercentLowEnergyLights >= intColWidthALTAZO Then
            ' With lighting already at or above intColWidthALTAZO percent the measure is marked AI
            ' and nothing is recalculated; its fields are then zeroed by the ElseIf below.
            IM.E_Status = "AI"
        End If

        ' Reads the status just set above; the fENRated guard keeps a caller-supplied E_Status
        ' from being treated as a new recommendation.
        If Not fENRated And IM.E_Status = "R" Then
            IM.E_RecNumber = 35
            IM.E_SAPvalue = Energy_Enhanced.SAPValue
            IM.E_EIvalue = Energy_Enhanced.EIValue
            IM.E_SAPrating = Energy_Enhanced.SAPrating
            IM.E_EIrating = Energy_Enhanced.EIRating
            IM.E_SAPband = Energy_Enhanced.SAPBand
            IM.E_EIband = Energy_Enhanced.EIBand
            ' The indicative cost is based on the original light counts from Energy_Normal, not on
            ' the upgraded copy.
            IM.E_IndicativeCost = GetIndicativeCost("E", Energy_Normal.NoOfLights, Energy_Normal.NoOfLowEnergyLights, 0)
            ' The saving compares the two latest-price runs, before and after: 850 before and 820
            ' after gives a saving of 30; it is positive when the measure lowers cost.
            IM.E_CostSaving = Energy_Type1_After.EnergyCost - Energy_Normal2.EnergyCost
            ' The change is rounded to two places with RoundUp, so a difference of 0.504 becomes
            ' 0.5 or 0.51 depending on RoundUp's rule.
            IM.E_SAPchange = RoundUp(Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue, 2)
            IM.E_EIchange = RoundUp(Energy_Enhanced.EIValue - Energy_Type1_Before.EIValue, 2)
            IM.E_PrimaryEnergy = Energy_Enhanced.PrimaryEnergy
            ' Stores the same CO2 figure scaled by 1000, so 2.4 becomes 2400.
            IM.E_CO2emissionsKG = Energy_Enhanced.CO2Emissions * 1000
            IM.E_CO2emissions = Energy_Enhanced.CO2Emissions
            ' The reduction is the value before the measure minus the value after it, so a fall in
            ' emissions gives a positive number.
            IM.E_CO2reduction = Energy_Type1_Before.CO2Emissions - Energy_Enhanced.CO2Emissions
            IM.E_EnergyCost = Energy_Enhanced.EnergyCost

            ' Record the energy efficiency results and CO2 emissions of the measures.

            IM.Potential_SAPvalue = Energy_Enhanced.SAPValue
            ' Potential is updated only in the lighting block, so it reflects the lighting measure
            ' alone when that measure is kept.
            IM.Potential_SAPrating = Energy_Enhanced.SAPrating
            IM.Potential_SAPband = Energy_Enhanced.SAPBand
            IM.Potential_EIvalue = Energy_Enhanced.EIValue
            IM.Potential_EIrating = Energy_Enhanced.EIRating
            IM.Potential_EIband = Energy_Enhanced.EIBand

            IM.Enhanced_SAPvalue = Energy_Enhanced.SAPValue
            IM.Enhanced_SAPrating = Energy_Enhanced.SAPrating
            IM.Enhanced_SAPband = Energy_Enhanced.SAPBand
            IM.Enhanced_EIvalue = Energy_Enhanced.EIValue
            IM.Enhanced_EIrating = Energy_Enhanced.EIRating
            IM.Enhanced_EIband = Energy_Enhanced.EIBand

            'Calculate the energy use of the improvement measures.
            CalculateEnergyUse(Energy_Normal2, Calculations_Enhanced2, EnergyUse.Potential_EnergyUse, EnergyUse.Potential_CO2Emissions, EnergyUse.Potential_LightingCost, EnergyUse.Potential_HeatingCost, EnergyUse.Potential_HWCost)
        ElseIf Not fENRated Then

            ' Only these fields are zeroed; IndicativeCost, CO2emissions, CO2reduction and
            ' EnergyCost keep any earlier values.
            IM.E_RecNumber = 0
            IM.E_SAPvalue = 0
            IM.E_EIvalue = 0
            IM.E_SAPrating = 0
            IM.E_EIrating = 0
            IM.E_SAPband = Nothing
            IM.E_EIband = Nothing
            IM.E_CostSaving = 0
            IM.E_SAPchange = 0
            IM.E_EIchange = 0
            IM.E_PrimaryEnergy = 0
            IM.E_CO2emissionsKG = 0

        End If

        ' report A500, Solar Hot Water system.
        If Not fENRated And (Energy_Normal.DwellingType1 = "House" Or Energy_Normal.DwellingType1 = "Bungalow") _
            And Energy_Normal.SolarHeatingPresent = False Then

            ' The connection is opened only for the combi-boiler lookups below and is closed again
            ' before any rating run.
            sqlOpenConnection()

            ' A boiler chosen from the gas/oil product table is looked up by BoilerCode; any other
            ' database source is looked up by the primary heating code.
            If Energy_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Then
                strTableName = "Product_MH_GasOil"
                strFieldName = "MainType"
                ' The code is joined straight into the criteria text, so it must be a numeric code
                ' for the lookup to work.
                strCriteria = "BoilerCode = " & CType(Energy_Normal.BoilerCode, String)
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                    ' If the lookup finds no record, hasGasCombiBoiler stays False and the
                    ' cylinder rules below decide the storage type.
                    hasGasCombiBoiler = NullToZLS(objResult, Nothing) = "Combi"
                End If
            ElseIf IsBoilerEfficiencySourceDatabase(Energy_Normal.BoilerSelect) Then
                strTableName = "SAP_HeatingSystems"
                strFieldName = "Combi"
                strCriteria = "HeatingCode = " & CType(Energy_Normal.HeatingCodePrimary, String)
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                    ' NullToBoolean turns a null Combi field into a Boolean, so a missing value
                    ' does not stop the measure.
                    hasGasCombiBoiler = NullToBoolean(objResult)
                End If
            End If

            sqlCloseConnection()

            ' Same save-then-apply pattern as for lighting, so a rejected solar water heating
            ' measure can be reversed exactly.
            Energy_Type1_Before = Energy_Enhanced
            Energy_Type1_After = Energy_Normal2
            Calculations_Type1 = Calculations_Enhanced
            Calculations_Type2 = Calculations_Enhanced2

            ' The collector settings are fixed values and are the same for every dwelling; the
            ' identical list is repeated for Energy_Normal2 below, so any change must be made in
            ' both places.
            Energy_Enhanced.SolarHeatingPresent = True

            Energy_Enhanced.SolarHeatingCollectorType = "Evacuated tube"
            Energy_Enhanced.SolarHeatingAreaType = "Net"
            Energy_Enhanced.SolarHeatingArea = 3
            Energy_Enhanced.SolarHeatingZLCEfficiencyKnown = True
            Energy_Enhanced.SolarHeatingZLCEfficiency = 0.7
            Energy_Enhanced.SolarHeatingCollectorHeatLossKnown = True
            Energy_Enhanced.SolarHeatingCollectorHeatLoss = SAP_MINIMUM_FLOOR_HEIGHT
            Energy_Enhanced.SolarHeatingCollectorOrientation = "South"
            Energy_Enhanced.SolarHeatingCollectorAngle = "30 degrees"
            Energy_Enhanced.SolarHeatingShading = "Modest"

            ' Any combi, CPSU, thermal store or heat-pump hot water supply means there is no
            ' ordinary cylinder to share, so a separate pre-heat store is modelled.
            If hasGasCombiBoiler Or
                IsWH_FromCombi(Energy_Normal.HotWaterHeatingType) Or
                IsWH_FromStorageCombi(Energy_Normal.HotWaterHeatingType) Or
                IsWH_FromCPSU(Energy_Normal.HotWaterHeatingType) Or
                IsWH_FromElectricCPSU(Energy_Normal.HotWaterHeatingType) Or
                IsMH_ThermalStorePresent(Energy_Normal.ThermalStoreType) Or
                IsWH_FromHeatPump(Energy_Normal.HotWaterHeatingType) Then
                Energy_Enhanced.SolarHeatingStorageVolumeType = "Pre-heat store"
            ElseIf Val(Energy_Normal.HotWaterVolume) > 0 Or Energy_Normal.OtherHotWaterVolume > 0 Then
                ' Val reads the leading number of the volume text, so "110 litres" gives 110; a
                ' text with no leading number gives 0 and the other volume is used instead.
                If Val(Energy_Normal.HotWaterVolume) > 0 Then
                    dblVol_Heded = Val(Energy_Normal.HotWaterVolume)
                Else
                    dblVol_Heded = Energy_Normal.OtherHotWaterVolume
                End If
                ' Cylinders under 190 litres are modelled as enlarged to 190; larger ones keep
                ' their volume.
                If dblVol_Heded < 190 Then
                    Energy_Enhanced.HotWaterVolume = "190 litres"
                    If Energy_Normal.HotWaterStorageLossKnown Then
                        dblDefVol_Heded = 190
                        ' The loss factor is rescaled in two ways and averaged. Worked case: 110
                        ' litres with factor 0.02 gives efficiency ratios near 1.029 and 0.858, a
                        ' volume-scaled loss of 0.0345 and a ratio-scaled loss of 0.0240,
                        ' averaging about 0.0293 before RoundUp to three places.
                        dblEfficiency1 = (120 / dblVol_Heded) ^ (1 / 3)
                        dblEfficiency2 = (120 / dblDefVol_Heded) ^ (1 / 3)
                        dblVol_Reduced = Energy_Normal.HotWaterStorageLossFactor * (dblDefVol_Heded / dblVol_Heded)
                        dblLoss_Adjusted = Energy_Normal.HotWaterStorageLossFactor * (dblEfficiency1 / dblEfficiency2)
                        Energy_Enhanced.HotWaterStorageLossFactor = RoundUp((dblVol_Reduced + dblLoss_Adjusted) / 2, 3)
                    End If
                End If
                ' A dwelling with a cylinder shares it with the solar system; one with no
                ' combi-type supply and no stated volume falls through to the pre-heat store
                ' below.
                Energy_Enhanced.SolarHeatingStorageVolumeType = "Combined cylinder"
            Else
                Energy_Enhanced.SolarHeatingStorageVolumeType = "Pre-heat store"
            End If

            ' The dedicated solar storage volume and the heat-pump flag are set after the branch,
            ' so every storage type gets them.
            Energy_Enhanced.SolarHeatingStorageVolume = 75
            Energy_Enhanced.SolarHeatingHeatPumpPresent = True

            ' Energy_Normal2 receives the same changes as Energy_Enhanced, worked out again from
            ' Energy_Normal, so both runs model an identical dwelling.
            Energy_Normal2.SolarHeatingPresent = True

            Energy_Normal2.SolarHeatingCollectorType = "Evacuated tube"
            Energy_Normal2.SolarHeatingAreaType = "Net"
            Energy_Normal2.SolarHeatingArea = 3
            Energy_Normal2.SolarHeatingZLCEfficiencyKnown = True
            Energy_Normal2.SolarHeatingZLCEfficiency = 0.7
            Energy_Normal2.SolarHeatingCollectorHeatLossKnown = True
            Energy_Normal2.SolarHeatingCollectorHeatLoss = SAP_MINIMUM_FLOOR_HEIGHT
            Energy_Normal2.SolarHeatingCollectorOrientation = "South"
            Energy_Normal2.SolarHeatingCollectorAngle = "30 degrees"
            Energy_Normal2.SolarHeatingShading = "Modest"

            If hasGasCombiBoiler Or IsWH_FromCombi(Energy_Normal.HotWaterHeatingType) Or IsWH_FromStorageCombi(Energy_Normal.HotWaterHeatingType) Or IsWH_FromCPSU(Energy_Normal.HotWaterHeatingType) Or IsWH_FromElectricCPSU(Energy_Normal.HotWaterHeatingType) Or IsMH_ThermalStorePresent(Energy_Normal.ThermalStoreType) Or IsWH_FromHeatPump(Energy_Normal.HotWaterHeatingType) Then
                Energy_Normal2.SolarHeatingStorageVolumeType = "Pre-heat store"
            ElseIf Val(Energy_Normal.HotWaterVolume) > 0 Or Energy_Normal.OtherHotWaterVolume > 0 Then
                If Val(Energy_Normal.HotWaterVolume) > 0 Then
                    dblVol_Heded = Val(Energy_Normal.HotWaterVolume)
                Else
                    dblVol_Heded = Energy_Normal.OtherHotWaterVolume
                End If
                If dblVol_Heded < 190 Then
                    Energy_Normal2.HotWaterVolume = "190 litres"
                    If Energy_Normal.HotWaterStorageLossKnown Then
                        dblDefVol_Heded = 190
                        dblEfficiency1 = (120 / dblVol_Heded) ^ (1 / 3)
                        dblEfficiency2 = (120 / dblDefVol_Heded) ^ (1 / 3)
                        dblVol_Reduced = Energy_Normal.HotWaterStorageLossFactor * (dblDefVol_Heded / dblVol_Heded)
                        dblLoss_Adjusted = Energy_Normal.HotWaterStorageLossFactor * (dblEfficiency1 / dblEfficiency2)
                        Energy_Normal2.HotWaterStorageLossFactor = RoundUp((dblVol_Reduced + dblLoss_Adjusted) / 2, 3)
                    End If
                End If
                Energy_Normal2.SolarHeatingStorageVolumeType = "Combined cylinder"
            Else
                Energy_Normal2.SolarHeatingStorageVolumeType = "Pre-heat store"
            End If

            Energy_Normal2.SolarHeatingStorageVolume = 75
            Energy_Normal2.SolarHeatingHeatPumpPresent = True

            ' The same two-run order as for lighting: the False-price run decides, the True-price
            ' run gives cost and energy use.
            UseLatestFuelPrices = False

            blnResult = CalculateSAP2009(Energy_Enhanced, Calculations_Enhanced, sapCalculationType.sapCalculationType_SAP, False)

            UseLatestFuelPrices = True

            blnResult = CalculateSAP2009(Energy_Normal2, Calculations_Enhanced2, sapCalculationType.sapCalculationType_SAP, False)

            ' A gain of at least 0.95 is needed here: 58.00 to 59.00 is kept, while 58.00 to 58.90
            ' is undone.
            If Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue >= 0.95 Then
                IM.N_Status = "R"
            Else
                IM.N_Status = "SITS"
                Energy_Enhanced = Energy_Type1_Before
                Energy_Normal2 = Energy_Type1_After
                Calculations_Enhanced = Calculations_Type1
                Calculations_Enhanced2 = Calculations_Type2
            End If

        ElseIf Not fENRated And (Energy_Normal.DwellingType1 = "House" Or Energy_Normal.DwellingType1 = "Bungalow") _
        And Energy_Normal.SolarHeatingPresent = True Then
            ' With solar water heating already present the measure is AI; flats and other types
            ' are NA, and no rating run is made in either case.
            IM.N_Status = "AI"
        ElseIf Not fENRated And Energy_Normal.DwellingType1 <> "House" And Energy_Normal.DwellingType1 <> "Bungalow" Then
            IM.N_Status = "NA"
        End If

        ' A kept measure writes Enhanced and the Enhanced energy-use record but not Potential,
        ' unlike lighting.
        If Not fENRated And IM.N_Status = "R" Then
            IM.N_RecNumber = 19
            IM.N_SAPvalue = Energy_Enhanced.SAPValue
            IM.N_EIvalue = Energy_Enhanced.EIValue
            IM.N_SAPrating = Energy_Enhanced.SAPrating
            IM.N_EIrating = Energy_Enhanced.EIRating
            IM.N_SAPband = Energy_Enhanced.SAPBand
            IM.N_EIband = Energy_Enhanced.EIBand
            IM.N_IndicativeCost = GetIndicativeCost("N", 0, 0, 0)
            ' The saving is measured against the state after any kept lighting measure, because
            ' Before/After were saved after lighting was settled.
            IM.N_CostSaving = Energy_Type1_After.EnergyCost - Energy_Normal2.EnergyCost
            IM.N_SAPchange = RoundUp(Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue, 2)
            IM.N_EIchange = RoundUp(Energy_Enhanced.EIValue - Energy_Type1_Before.EIValue, 2)
            IM.N_PrimaryEnergy = Energy_Enhanced.PrimaryEnergy
            IM.N_CO2emissionsKG = Energy_Enhanced.CO2Emissions * 1000
            IM.N_CO2emissions = Energy_Enhanced.CO2Emissions
            IM.N_CO2reduction = Energy_Type1_Before.CO2Emissions - Energy_Enhanced.CO2Emissions
            IM.N_EnergyCost = Energy_Enhanced.EnergyCost

            ' Record the energy efficiency results and CO2 emissions of the measures.

            IM.Enhanced_SAPvalue = Energy_Enhanced.SAPValue
            IM.Enhanced_SAPrating = Energy_Enhanced.SAPrating
            IM.Enhanced_SAPband = Energy_Enhanced.SAPBand
            IM.Enhanced_EIvalue = Energy_Enhanced.EIValue
            IM.Enhanced_EIrating = Energy_Enhanced.EIRating
            IM.Enhanced_EIband = Energy_Enhanced.EIBand

            'Calculate the energy use of the improvement measures.
            CalculateEnergyUse(Energy_Normal2, Calculations_Enhanced2, EnergyUse.Enhanced_EnergyUse, EnergyUse.Enhanced_CO2Emissions, EnergyUse.Enhanced_LightingCost, EnergyUse.Enhanced_HeatingCost, EnergyUse.Enhanced_HWCost)
        ElseIf Not fENRated Then
            ' Covers AI, NA, SITS and any status left from earlier; fields not listed here keep
            ' their previous values.
            IM.N_RecNumber = 0
            IM.N_SAPvalue = 0
            IM.N_EIvalue = 0
            IM.N_SAPrating = 0
            IM.N_EIrating = 0
            IM.N_SAPband = Nothing
            IM.N_EIband = Nothing
            IM.N_CostSaving = 0
            IM.N_SAPchange = 0
            IM.N_EIchange = 0
            IM.N_PrimaryEnergy = 0
            IM.N_CO2emissionsKG = 0
        End If

        ' report U001, Photvoltaic System.
        If (Energy_Normal.DwellingType1 = "House" Or Energy_Normal.DwellingType1 = "Bungalow") _
            And Energy_Normal.PVPresent = False Then

            ' Solar panels and the wind turbine are not guarded by fENRated, so they are tested
            ' even when the caller rated lighting and solar water heating.
            Energy_Type1_Before = Energy_Enhanced
            Energy_Type1_After = Energy_Normal2
            Calculations_Type1 = Calculations_Enhanced
            Calculations_Type2 = Calculations_Enhanced2

            ' Fixed panel size, orientation, angle and shading are used for every eligible
            ' dwelling, applied identically to both copies.
            Energy_Enhanced.PVPresent = True
            Energy_Enhanced.PVPower = 2.5
            Energy_Enhanced.PVOrientation = "South"
            Energy_Enhanced.PVAngle = "30 degrees"
            Energy_Enhanced.PVShading = "Modest"

            Energy_Normal2.PVPresent = True
            Energy_Normal2.PVPower = 2.5
            Energy_Normal2.PVOrientation = "South"
            Energy_Normal2.PVAngle = "30 degrees"
            Energy_Normal2.PVShading = "Modest"

            UseLatestFuelPrices = False

            blnResult = CalculateSAP2009(Energy_Enhanced, Calculations_Enhanced, sapCalculationType.sapCalculationType_SAP, False)

            UseLatestFuelPrices = True

            blnResult = CalculateSAP2009(Energy_Normal2, Calculations_Enhanced2, sapCalculationType.sapCalculationType_SAP, False)

            ' Same 0.95 threshold as solar water heating; the gain is measured on top of any
            ' measures already kept.
            If Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue >= 0.95 Then
                IM.U_Status = "R"
            Else
                IM.U_Status = "SITS"
                Energy_Enhanced = Energy_Type1_Before
                Energy_Normal2 = Energy_Type1_After
                Calculations_Enhanced = Calculations_Type1
                Calculations_Enhanced2 = Calculations_Type2
            End If

        ElseIf (Energy_Normal.DwellingType1 = "House" Or Energy_Normal.DwellingType1 = "Bungalow") _
            And Energy_Normal.PVPresent = True Then
            ' AI and NA are set without a rating run; any status with existing panels on a
            ' non-house type is NA regardless of PVPresent.
            IM.U_Status = "AI"
        ElseIf Energy_Normal.DwellingType1 <> "House" And Energy_Normal.DwellingType1 <> "Bungalow" Then
            IM.U_Status = "NA"
        End If

        ' No fENRated guard here, so the zeroing Else runs for every status other than R,
        ' including a status handed in by the caller.
        If IM.U_Status = "R" Then
            IM.U_RecNumber = 34
            IM.U_SAPvalue = Energy_Enhanced.SAPValue
            IM.U_EIvalue = Energy_Enhanced.EIValue
            IM.U_SAPrating = Energy_Enhanced.SAPrating
            IM.U_EIrating = Energy_Enhanced.EIRating
            IM.U_SAPband = Energy_Enhanced.SAPBand
            IM.U_EIband = Energy_Enhanced.EIBand
            IM.U_IndicativeCost = GetIndicativeCost("U", 0, 0, 0)
            IM.U_CostSaving = Energy_Type1_After.EnergyCost - Energy_Normal2.EnergyCost
            IM.U_SAPchange = RoundUp(Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue, 2)
            IM.U_EIchange = RoundUp(Energy_Enhanced.EIValue - Energy_Type1_Before.EIValue, 2)
            IM.U_PrimaryEnergy = Energy_Enhanced.PrimaryEnergy
            IM.U_CO2emissionsKG = Energy_Enhanced.CO2Emissions * 1000
            IM.U_CO2emissions = Energy_Enhanced.CO2Emissions
            IM.U_CO2reduction = Energy_Type1_Before.CO2Emissions - Energy_Enhanced.CO2Emissions
            IM.U_EnergyCost = Energy_Enhanced.EnergyCost

            ' Record the energy efficiency results and CO2 emissions of the measures.

            IM.Enhanced_SAPvalue = Energy_Enhanced.SAPValue
            IM.Enhanced_SAPrating = Energy_Enhanced.SAPrating
            IM.Enhanced_SAPband = Energy_Enhanced.SAPBand
            IM.Enhanced_EIvalue = Energy_Enhanced.EIValue
            IM.Enhanced_EIrating = Energy_Enhanced.EIRating
            IM.Enhanced_EIband = Energy_Enhanced.EIBand

            'Calculate the energy use of the improvement measures.
            CalculateEnergyUse(Energy_Normal2, Calculations_Enhanced2, EnergyUse.Enhanced_EnergyUse, EnergyUse.Enhanced_CO2Emissions, EnergyUse.Enhanced_LightingCost, EnergyUse.Enhanced_HeatingCost, EnergyUse.Enhanced_HWCost)
        Else
            ' Zeroes the same subset of fields as the other measures' else branches.
            IM.U_RecNumber = 0
            IM.U_SAPvalue = 0
            IM.U_EIvalue = 0
            IM.U_SAPrating = 0
            IM.U_EIrating = 0
            IM.U_SAPband = Nothing
            IM.U_EIband = Nothing
            IM.U_CostSaving = 0
            IM.U_SAPchange = 0
            IM.U_EIchange = 0
            IM.U_PrimaryEnergy = 0
            IM.U_CO2emissionsKG = 0
        End If

        ' report V003, Wind turbine.
        If (Energy_Normal.DwellingType1 = "House" Or Energy_Normal.DwellingType1 = "Bungalow") _
            And Energy_Normal.MWT_Present = False Then

            ' Last measure tested, so its gain is measured with all previously kept measures in
            ' place.
            Energy_Type1_Before = Energy_Enhanced
            Energy_Type1_After = Energy_Normal2
            Calculations_Type1 = Calculations_Enhanced
            Calculations_Type2 = Calculations_Enhanced2

            ' One turbine with fixed rotor diameter and height, set on both copies.
            Energy_Enhanced.MWT_Present = True
            Energy_Enhanced.MWT_NoOfTurbines = 1
            Energy_Enhanced.MWT_RotorDiameter = 2
            Energy_Enhanced.MWT_TurbineHeight = 2

            Energy_Normal2.MWT_Present = True
            Energy_Normal2.MWT_NoOfTurbines = 1
            Energy_Normal2.MWT_RotorDiameter = 2
            Energy_Normal2.MWT_TurbineHeight = 2

            UseLatestFuelPrices = False

            blnResult = CalculateSAP2009(Energy_Enhanced, Calculations_Enhanced, sapCalculationType.sapCalculationType_SAP, False)

            UseLatestFuelPrices = True

            blnResult = CalculateSAP2009(Energy_Normal2, Calculations_Enhanced2, sapCalculationType.sapCalculationType_SAP, False)

            ' Same 0.95 threshold; a rejected turbine restores the state left by the solar panel
            ' measure.
            If Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue >= 0.95 Then
                IM.V_Status = "R"
            Else
                IM.V_Status = "SITS"
                Energy_Enhanced = Energy_Type1_Before
                Energy_Normal2 = Energy_Type1_After
                Calculations_Enhanced = Calculations_Type1
                Calculations_Enhanced2 = Calculations_Type2
            End If

        ElseIf (Energy_Normal.DwellingType1 = "House" Or Energy_Normal.DwellingType1 = "Bungalow") _
            And Energy_Normal.MWT_Present = True Then
            IM.V_Status = "AI"
        ElseIf Energy_Normal.DwellingType1 <> "House" And Energy_Normal.DwellingType1 <> "Bungalow" Then
            IM.V_Status = "NA"
        End If

        ' The Enhanced fields and Enhanced energy use end with the last kept measure, making them
        ' the combined result of all kept upgrades.
        If IM.V_Status = "R" Then
            IM.V_RecNumber = 44
            IM.V_SAPvalue = Energy_Enhanced.SAPValue
            IM.V_EIvalue = Energy_Enhanced.EIValue
            IM.V_SAPrating = Energy_Enhanced.SAPrating
            IM.V_EIrating = Energy_Enhanced.EIRating
            IM.V_SAPband = Energy_Enhanced.SAPBand
            IM.V_EIband = Energy_Enhanced.EIBand
            IM.V_IndicativeCost = GetIndicativeCost("V", 0, 0, 0)
            IM.V_CostSaving = Energy_Type1_After.EnergyCost - Energy_Normal2.EnergyCost
            IM.V_SAPchange = RoundUp(Energy_Enhanced.SAPValue - Energy_Type1_Before.SAPValue, 2)
            IM.V_EIchange = RoundUp(Energy_Enhanced.EIValue - Energy_Type1_Before.EIValue, 2)
            IM.V_PrimaryEnergy = Energy_Enhanced.PrimaryEnergy
            IM.V_CO2emissionsKG = Energy_Enhanced.CO2Emissions * 1000
            IM.V_CO2emissions = Energy_Enhanced.CO2Emissions
            IM.V_CO2reduction = Energy_Type1_Before.CO2Emissions - Energy_Enhanced.CO2Emissions
            IM.V_EnergyCost = Energy_Enhanced.EnergyCost

            ' Record the energy efficiency results and CO2 emissions of the measures.

            IM.Enhanced_SAPvalue = Energy_Enhanced.SAPValue
            IM.Enhanced_SAPrating = Energy_Enhanced.SAPrating
            IM.Enhanced_SAPband = Energy_Enhanced.SAPBand
            IM.Enhanced_EIvalue = Energy_Enhanced.EIValue
            IM.Enhanced_EIrating = Energy_Enhanced.EIRating
            IM.Enhanced_EIband = Energy_Enhanced.EIBand

            'Calculate the energy use of the improvement measures.
            CalculateEnergyUse(Energy_Normal2, Calculations_Enhanced2, EnergyUse.Enhanced_EnergyUse, EnergyUse.Enhanced_CO2Emissions, EnergyUse.Enhanced_LightingCost, EnergyUse.Enhanced_HeatingCost, EnergyUse.Enhanced_HWCost)
        Else
            ' Reached for SITS, AI, NA or any other status, not only when the turbine was undone.
            IM.V_RecNumber = 0
            IM.V_SAPvalue = 0
            IM.V_EIvalue = 0
            IM.V_SAPrating = 0
            IM.V_EIrating = 0
            IM.V_SAPband = Nothing
            IM.V_EIband = Nothing
            IM.V_CostSaving = 0
            IM.V_SAPchange = 0
            IM.V_EIchange = 0
            IM.V_PrimaryEnergy = 0
            IM.V_CO2emissionsKG = 0
        End If

        ' Resets the shared flag so later calculations on this object use the standard prices
        ' again.
        UseLatestFuelPrices = False

        Return blnResult

    End Function

    ''' <summary>
    ''' Reads the outputs of a finished CalculateSAP2009 run; objData and objCalc must come from the
    ''' same run, or the energy figure and the costs will describe different states.
    ''' </summary>
    Public Sub CalculateEnergyUse(ByVal objData As SAP2009Data, ByVal objCalc As SAP2009Calc, ByRef dblEnergyUse As Double, ByRef dblCO2Emissions As Double, ByRef dblLightingCost As Double, ByRef dblHeatingCost As Double, ByRef dblHWCost As Double)
        ' Primary energy per square metre is rounded to a whole number: 187.6 becomes 188 under
        ' ordinary rounding.
        dblEnergyUse = RoundUp(objData.PrimaryEnergyM2, 0)

        ' Individual main heating takes CO2 from field 272 and other systems from field 383;
        ' dividing by 1000 gives the figure that the threshold below applies to.
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            dblCO2Emissions = objCalc.dblField272 / 1000
        Else
            dblCO2Emissions = objCalc.dblField383 / 1000
        End If

        ' Below 9.95 one decimal is kept (9.94 gives 9.9); from 9.95 up the value is rounded to a
        ' whole number (12.34 gives 12), so no result shows as 10.0.
        If dblCO2Emissions < 9.95 Then
            dblCO2Emissions = RoundUp(dblCO2Emissions, 1)
        Else
            dblCO2Emissions = RoundUp(dblCO2Emissions, 0)
        End If

        ' Each branch builds lighting, heating and hot water costs from its own set of calculation
        ' fields, matching the CO2 source chosen above.
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            dblLightingCost = RoundUp(objCalc.dblField250, 0)
            Dim dblFixFlue As Double
            Dim dblInstantElec As Double
            ' Fields 230f and 230g are priced at the pumps-and-fans rate and scaled by 0.01: 45
            ' times 13.19 times 0.01 gives 5.94 for each such amount.
            dblFixFlue = objCalc.dblField230f * objCalc.dblFuelPricePumpsAndFans * 0.01
            dblInstantElec = objCalc.dblField230g * objCalc.dblFuelPricePumpsAndFans * 0.01
            ' Those two amounts are taken out of the heating cost and added to the hot water cost
            ' below, so the total of the three costs is unchanged.
            dblHeatingCost = RoundUp(objCalc.dblField240 + objCalc.dblField241 + objCalc.dblField242 + objCalc.dblField249 + objCalc.dblField249MV - dblFixFlue - dblInstantElec + objCalc.dblField251, 0)
            dblHWCost = RoundUp(objCalc.dblField245 + objCalc.dblField245Summer + objCalc.dblField246 + objCalc.dblField246Summer + objCalc.dblField247 + objCalc.dblField247Summer + dblFixFlue + dblInstantElec, 0)
        Else
            ' For other heating systems the 340 to 351 series of fields is summed instead, and no
            ' amount is moved between heating and hot water.
            dblLightingCost = RoundUp(objCalc.dblField350, 0)
            dblHeatingCost = RoundUp(objCalc.dblField340a + objCalc.dblField340b + objCalc.dblField340c + objCalc.dblField340d + objCalc.dblField340e + objCalc.dblField341 + objCalc.dblField349 + objCalc.dblField349MV + objCalc.dblField351, 0)
            ' Hot water cost adds the 342 fields, including their DHW variants, to fields 345, 346
            ' and 347, rounded to a whole number.
            dblHWCost = RoundUp(objCalc.dblField342a + objCalc.dblField342b + objCalc.dblField342c + objCalc.dblField342d + objCalc.dblField342e + objCalc.dblField342a_DHW + objCalc.dblField342b_DHW + objCalc.dblField342c_DHW + objCalc.dblField345 + objCalc.dblField346 + objCalc.dblField347, 0)
        End If
    End Sub

End Class
