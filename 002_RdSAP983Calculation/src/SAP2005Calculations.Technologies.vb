Option Compare Text

Imports System.Math
Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Constants"

#End Region

#Region "Calculation Variables"

#End Region

    ''' <summary>
    ''' Solar water heating input (Field 50). It needs Field5, Field39 and Field40 to be set first,
    ''' and it always returns True.
    ''' </summary>
    Private Function CalculateSAP_Solar(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs) As Boolean
        'Output:	Calculations.dblField50

        'Variables
        Dim fOK As Boolean = True 'Set to false if an error occurs
        Dim dblTotalSolarGains As Double


        If Energy.SolarHeatingPresent Then

            'Collector area	Calculations.dblH1
            'Result = CollectorReferenceArea * collectorInclusionFactor
            Calculations.dblH1 = Energy.SolarHeatingArea
            ' Only a gross area is scaled. Any other area type is used as entered.
            If Energy.SolarHeatingAreaType = "Gross" Then
                'Collector reference area
                If Energy.SolarHeatingCollectorType = "Evacuated tube" Then
                    'Collector inclusion factor
                    Calculations.dblH1 *= REFERENCE_WINDOW_GVALUE
                ElseIf Energy.SolarHeatingCollectorType = "Flat plate - glazed" Then
                    Calculations.dblH1 *= 0.9
                ElseIf Energy.SolarHeatingCollectorType = "Unglazed" Then
                    'Collector inclusion factor
                    Calculations.dblH1 *= 1.0
                End If
            End If


            'Efficiency of collector obtained in the test (eta-0)		Calculations.dblH2
            'None														Actual zero-loss collector efficiency for aperture area

            If Energy.SolarHeatingZLCEfficiencyKnown Then
                Calculations.dblH2 = Energy.SolarHeatingZLCEfficiency
            Else
                ' Only the three types listed in GetDefaultZLCEfficiency give a non-zero default.
                Calculations.dblH2 = GetDefaultZLCEfficiency(Energy.SolarHeatingCollectorType)
            End If

            'Calculate heat loss coefficient for collector	Calculations.dblH3

            If Energy.SolarHeatingCollectorHeatLossKnown = True Then
                Calculations.dblH3 = Energy.SolarHeatingCollectorHeatLoss
            Else
                Calculations.dblH3 = GetDefaultCollectorHeatLoss(Energy.SolarHeatingCollectorType)
            End If

            'Collector performance ratio	Calculations.dblH4
            '												= collector heat loss coefficient / zero-loss collector efficiency

            Calculations.dblH4 = Calculations.dblH3 / Calculations.dblH2

            'Orientation and Inclination Factor	Calculations.dblH5

            Calculations.dblH5 = GetSolarRadiation(Energy.SolarHeatingCollectorOrientation, Energy.SolarHeatingCollectorAngle)

            'Shading Factor	Calculations.dblH6

            Calculations.dblH6 = GetSolarShading(Energy.SolarHeatingShading)

            'Solar energy available	Calculations.dblH7
            '												= Collector Area * Collector Efficiency * Orientation and Inclination Factor * Shading Factor

            Calculations.dblH7 = Calculations.dblH1 * Calculations.dblH2 * Calculations.dblH5 * Calculations.dblH6

            'Solar-to-load ratio	Calculations.dblH8
            '												= Calculations.dblH7 / (Space heating requirement (Field39) + Water Heating requirement (Field40))

            dblTotalSolarGains = Calculations.dblField39 + Calculations.dblField40
            ' Both must be positive for H8 to be non-zero. A zero H8 leads to a zero utilisation
            ' factor, and so to zero solar input.
            If (Calculations.dblH7 > 0.0) And (dblTotalSolarGains > 0.0) Then
                Calculations.dblH8 = Calculations.dblH7 / dblTotalSolarGains
            Else
                Calculations.dblH8 = 0.0
            End If

            'Calculate the utilisation factor	Calculations.dblH9
            'None												= 1 - exp (-1 / Calculations.dblH8 )

            If Calculations.dblH8 > 0.0 Then
                ' For example, H8 = 0.5 gives 1 - e^-2 = 0.865.
                Calculations.dblH9 = 1.0 - Math.Exp(-1.0 / Calculations.dblH8)
                'Reduce the utilisation factor where there is no cylinder thermostat

                If ((Energy.PrimaryHeatingType = "Local boiler/heat source") And _
                    Not (Energy.HotWaterHeatingType = "CPSU") And _
                    Not (Energy.HotWaterHeatingType = "Electric CPSU") And _
                    Not (Energy.HotWaterHeatingType = "Combi boiler") And _
                    Not (Energy.HotWaterHeatingType = "Storage combi boiler") And _
                    Not (IsInstantaneous(Energy.HotWaterHeatingType)) And _
                    (Energy._PrimaryCircuitLoss = 0) And _
                    Not Energy.CylinderStatPresent) Then
                    ' The cut applies only to a local boiler with a separate cylinder, no primary
                    ' circuit loss and no cylinder thermostat. For example, 0.865 becomes 0.779.
                    Calculations.dblH9 *= 0.9
                End If

            Else
                Calculations.dblH9 = 0.0
            End If

            'Collector performance factor	Calculations.dblH10

            If Calculations.dblH4 < 20.0 Then
                ' The two curves meet at H4 = 20: 0.87 - 0.68 + 0.24 = 0.43 and 0.604 - 0.174 =
                ' 0.43. For example, H4 = 5 gives 0.87 - 0.17 + 0.015 = 0.715.
                Calculations.dblH10 = 0.87 - 0.034 * Calculations.dblH4 + 0.0006 * (Calculations.dblH4 ^ 2)
            Else
                Calculations.dblH10 = 0.604 - 0.0087 * Calculations.dblH4
            End If

            'Effective solar volume	Calculations.dblH13
            'Dedicated solar storage volume	Calculations.dblH11, hot water cylinder volume	Calculations.dblH12

            Calculations.dblH11 = Energy.SolarHeatingStorageVolume

            If Energy.SolarHeatingStorageVolumeType = "Combined cylinder" Then

                If Energy.HotWaterVolume = "Other" Then
                    Calculations.dblH12 = Energy.OtherHotWaterVolume
                Else
                    ' Val reads the leading number of the selected text. Text with no leading
                    ' number gives 0.
                    Calculations.dblH12 = Val(Energy.HotWaterVolume)
                End If

                ' Combined cylinder: the dedicated volume plus 30% of the rest. For example, H11 =
                ' 75 and H12 = 210 give 75 + 0.3 * 135 = 115.5.
                Calculations.dblH13 = Calculations.dblH11 + 0.3 * (Calculations.dblH12 - Calculations.dblH11)

            ElseIf Energy.SolarHeatingStorageVolumeType = "Direct system" Then

                Calculations.dblH12 = 0.0

                If Energy.HotWaterVolume = "Other" Then
                    ' dblTotalSolarGains is reused as scratch for the cylinder volume. The demand
                    ' sum is no longer needed at this point.
                    dblTotalSolarGains = Energy.OtherHotWaterVolume
                Else
                    dblTotalSolarGains = Val(Energy.HotWaterVolume)
                End If

                Calculations.dblH13 = 0.3 * dblTotalSolarGains

            Else
                Calculations.dblH12 = 0.0
                Calculations.dblH13 = Calculations.dblH11
            End If

            'Daily hot water demand	Calculations.dblH14
            '												= 25 * occupancy + 38, occupancy from the floor area (Field5)

            If Calculations.dblField5 <= 420.0 Then
                ' dblTotalSolarGains is reused here as occupancy. With 100 m² it is 3.5 - 0.38 =
                ' 3.12, giving H14 = 116. At 420 m² the curve reaches about 8, so the cap joins
                ' the curve. H14 is at least 38 for any non-negative floor area.
                dblTotalSolarGains = 0.035 * Calculations.dblField5 - 0.000038 * (Calculations.dblField5 ^ 2)
            Else
                dblTotalSolarGains = 8.0
            End If

            Calculations.dblH14 = 25.0 * dblTotalSolarGains + 38.0

            'Volume ratio	Calculations.dblH15
            '												= Effective solar volume (Calculations.dblH13) / Calculations.dblH14
            'Set to zero if either value is zero.

            If (Calculations.dblH13 <> 0.0) And (Calculations.dblH14 <> 0.0) Then
                Calculations.dblH15 = Calculations.dblH13 / Calculations.dblH14
            Else
                Calculations.dblH15 = 0.0
            End If

            'Solar storage volume factor	Calculations.dblH16
            'none												= 1 + 0.2 * LN(Calculations.dblH15), at most 1

            Calculations.dblH16 = 1 + (0.2 * LN(Calculations.dblH15))

            ' A volume ratio of 1 or more would give a factor above 1, so it is capped. For
            ' example, H15 = 0.5 gives 1 - 0.139 = 0.861.
            If Calculations.dblH16 > 1.0 Then Calculations.dblH16 = 1.0

            'Solar input	Calculations.dblH17

            Calculations.dblH17 = Calculations.dblH7 * Calculations.dblH9 * Calculations.dblH10 * Calculations.dblH16

            Calculations.dblField50 = Calculations.dblH17 '(Field 50) Solar input (Total for Reporting)

        Else

            Calculations.dblField50 = 0.0

        End If

        Return fOK
    End Function

    ''' <summary>
    ''' Default zero-loss efficiency by collector type. Any other text, including a different
    ''' spelling, returns 0 (the Double default).
    ''' </summary>
    Public Function GetDefaultZLCEfficiency(ByVal strSolarHeatingCollectorType As String) As Double

        If strSolarHeatingCollectorType = "Evacuated tube" Then
            Return 0.6
        ElseIf strSolarHeatingCollectorType = "Flat plate - glazed" Then
            Return 0.75
        ElseIf strSolarHeatingCollectorType = "Unglazed" Then
            Return 0.9
        End If

    End Function

    ''' <summary>
    ''' Default collector heat loss coefficient by collector type. Unlisted text returns 0.
    ''' </summary>
    Public Function GetDefaultCollectorHeatLoss(ByVal strSolarHeatingCollectorType As String) As Double
        If strSolarHeatingCollectorType = "Evacuated tube" Then
            Return 3.0
        ElseIf strSolarHeatingCollectorType = "Flat plate - glazed" Then
            Return 6.0
        ElseIf strSolarHeatingCollectorType = "Unglazed" Then
            Return 20.0
        End If

    End Function

    ''' <summary>
    ''' Photovoltaic generation: its annual value and the CO2 and primary energy it saves by
    ''' displacing grid electricity.
    ''' </summary>
    Private Function CalculateSAP_PV(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef CO2 As CO2Record, ByVal fCommunity As Boolean) As Boolean
        'Outputs:	Calculations.dblField95PV
        '           Calculations.dblProducedPricePV
        '           Calculations.dblField95aPV
        '           Calculations.dblSavedEmissionsPV
        '           Calculations.dblSavedPrimaryEnergyPV
        '           Calculations.dblField110PV
        '           Calculations.dblField110PVPrimaryEnergy
        '           CO2.dblField96PV
        '           CO2.dblUsedEmissionsPV
        '           CO2.dblUsedPrimaryEnergyPV

        'Variables
        Dim dblSoldPriceP As Double     '(Lookup:  Price of electricity sold to the grid.)
        Dim dblP3 As Double             '(Calculation:  weighting factor used to weight average cost of fuel used locally vs fuel sold to grid.)
        Dim dblSavedPriceP As Double    '(Lookup:  Value of electricity taken from the national grid Field 95PV.)
        Dim dblPVOutputEst As Double    '(Calculation:  Annual output of PV system (kWh per year).)
        Dim dblOrientationFactor As Double
        Dim dblShadingFactor As Double
        Dim dbReader As SqlDataReader = Nothing
        Dim strWhere As String
        Dim fOK As Boolean = True
        Dim strFuelType As String

        If Energy.PVPresent Then

            'PV sizing algorithm.

            'Calculate the orientation and inclination factor

            dblOrientationFactor = GetSolarRadiation(Energy.PVOrientation, Energy.PVAngle)

            'Calculate the shading factor

            dblShadingFactor = GetSolarShading(Energy.PVShading)


            'Calculate PVOutputEst

            dblPVOutputEst = 0.8 * Energy.PVPower * dblOrientationFactor * dblShadingFactor

            'Calculate SavedPriceP

            'Value of electricity taken from the national grid.

            If fCommunity Then
                ' Community schemes value PV at the on-peak price only when hot water comes from
                ' an electric immersion.
                If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                    dblSavedPriceP = Calculations.dblCommunityOnPeakPrice
                Else
                    dblSavedPriceP = Calculations.dblCommunityPumpFanPrice
                End If
            Else
                ' Off-peak and 24-hour fuels, and dual meters unless IsElectricCPSU holds, value
                ' displaced electricity at the pump/fan price. All other cases use the on-peak
                ' price.
                If (Energy.PrimaryHeatingFuel = "Electricity (10-hour off-peak)") Then
                    dblSavedPriceP = Calculations.dblConventionalPumpFanPrice
                ElseIf Energy.PrimaryHeatingFuel = "Electricity (24-hour)" Then
                    dblSavedPriceP = Calculations.dblConventionalPumpFanPrice
                ElseIf (Energy._MeterType = "Dual") And Not IsElectricCPSU(Energy.WinterOperatingTemperature) Then
                    dblSavedPriceP = Calculations.dblConventionalPumpFanPrice
                Else
                    dblSavedPriceP = Calculations.dblConventionalOnPeakPrice
                End If
            End If

            strWhere = "FuelType = " & sqlText("Electricity (sold to grid)")
            ' When the sold-to-grid row is missing, 5.7 is used instead.
            If sqlOpenDR(dbReader, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then dblSoldPriceP = CDbl(dbReader("UnitPrice")) Else dblSoldPriceP = 5.7
            sqlCloseDR(dbReader)
            ' Half the generated power is valued at the displaced price and half at the export
            ' price. For example, prices of 10 and 5.7 give 7.85.
            dblP3 = 0.5

            'Field 95PV Value of electricity generated by PV = Calculations.dblField95PV (Field 95PV) /100 * Calculations.dblProducedPricePV
            Calculations.dblField95PV = dblPVOutputEst
            Calculations.dblProducedPricePV = dblP3 * dblSavedPriceP + (1.0 - dblP3) * dblSoldPriceP
            ' The price is divided by 100 to get the annual value.
            Calculations.dblField95aPV = Calculations.dblField95PV * Calculations.dblProducedPricePV * 0.01


            'EmissionsFactor	Calculations.dblSavedEmissionsPV
            'kgCO2 saved/kWh

            strFuelType = "Electricity (displaced from grid)"
            strWhere = "FuelType = " & sqlText(strFuelType)
            ' A missing emissions row makes the CO2 and primary energy savings zero, with no
            ' error.
            If sqlOpenDR(dbReader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblSavedEmissionsPV = CDbl(dbReader("EmissionsFactor"))
                Calculations.dblSavedPrimaryEnergyPV = CDbl(dbReader("PrimaryEnergyFactor"))
            Else
                Calculations.dblSavedEmissionsPV = 0.0
                Calculations.dblSavedPrimaryEnergyPV = 0.0
            End If
            sqlCloseDR(dbReader)

            'Field 110PV	Saving made because Electricity generation (Field 95PV) displaces electricity from the grid = Field 95PV Annual electricity generated by PV  * CO2 emission rate of national grid electricity 
            Calculations.dblField110PV = Calculations.dblField95PV * Calculations.dblSavedEmissionsPV
            Calculations.dblField110PVPrimaryEnergy = Calculations.dblField95PV * (Calculations.dblSavedPrimaryEnergyPV)

        Else
            'Inputs not calculated
            Calculations.dblField95PV = 0.0
            Calculations.dblProducedPricePV = 0.0
            Calculations.dblField95aPV = 0.0
            Calculations.dblSavedEmissionsPV = 0.0
            Calculations.dblSavedPrimaryEnergyPV = 0.0
            Calculations.dblField110PV = 0.0
            Calculations.dblField110PVPrimaryEnergy = 0.0
        End If

        ' The used-fuel CO2 fields are always zero because PV consumes no fuel.
        CO2.dblField96PV = 0.0
        CO2.dblUsedEmissionsPV = 0.0
        CO2.dblUsedPrimaryEnergyPV = 0.0

        Return fOK
    End Function

    ''' <summary>
    ''' Micro wind turbines: the annual output of all turbines, its value and its CO2 saving.
    ''' </summary>
    Private Function CalculateSAP_MWT(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef CO2 As CO2Record, ByVal fCommunity As Boolean) As Boolean
        'Outputs:	Calculations.dblField95MWT
        '           Calculations.dblProducedPriceMWT
        '           Calculations.dblField95aMWT
        '           Calculations.dblSavedEmissionsMWT
        '           Calculations.dblSavedPrimaryEnergyMWT
        '           Calculations.dblField110MWT
        '           Calculations.dblField110MWTPrimaryEnergy
        '           CO2.dblField96MWT
        '           CO2.dblUsedEmissionsMWT
        '           CO2.dblUsedPrimaryEnergyMWT

        'Variables
        Dim dblLocalHeatOfElectricity As Double
        Dim dblSavedPriceMWT As Double  '(Lookup:  Price of electricity sold to the grid.)
        Dim dblMWT3 As Double           '(Calculation:  weighting factor used to weight average cost of fuel used locally vs fuel sold to grid.)
        Dim dbReader As SqlDataReader = Nothing
        Dim strWhere As String
        Dim fOK As Boolean = True
        Dim dblCapacityFactor As Double
        Dim dblCutoutFactor As Double
        Dim by_ann As Double
        Dim days_year As Double
        Dim swept_area As Double
        Dim dblField18MWT As Double
        Dim dblField18aaMWT As Double
        Dim dblField95MWT As Double
        Dim strFuelType As String


        If Energy.MWT_Present Then
            ' Hub height must be at least half the rotor diameter, or no turbine output is
            ' calculated.
            If Energy.MWT_TurbineHeight / Energy.MWT_RotorDiameter < 0.5 Then
                ' Errors are reported through these class fields rather than raised. The caller
                ' reads them after a False return.
                strErrorMessage = "Height of Turbine Hub above Ridge of Roof (m) MUST be at least half the Rotor Diameter (m)"
                strErrorFieldName = "MWT_TurbineHeight"
                strErrorValue = "Height of Turbine Hub above Ridge of Roof (m) = " + Str(Energy.MWT_TurbineHeight)
                lngErrorPageIndex = 33
                fOK = False
            End If

            ' When the height check fails, every MWT output in Calculations keeps its previous
            ' value. Only the error fields and the False result report the failure.
            If fOK = True Then

                'Calculate Performance Factor for one turbine

                dblCapacityFactor = 0.24        'Take into account availability and other losses.
                dblCutoutFactor = 0.6125

                'Swept area of rotor = pi * (d/2)^2
                swept_area = (PI / 4) * Energy.MWT_RotorDiameter ^ 2

                by_ann = swept_area * dblCutoutFactor * dblCapacityFactor

                'Wind speed corrected for terrain and height
                dblField18MWT = GetWindSpeedCorrectionFactor(Energy.MWT_TerrainType, Energy.MWT_TurbineHeight)
                ' The correction factor scales a fixed base speed of 5. The output then grows with
                ' the cube of this value, so a 10% change in the factor changes the output by
                ' about 33%.
                dblField18aaMWT = 5.0 * dblField18MWT

                ' With one turbine, a 2 m rotor and a correction factor of 1: by_ann = 0.4618,
                ' times 125 (5^3), times 1.9, times 8.766 gives about 961.5 per year.
                days_year = 8.766

                'Annual Energy = number of turbines x energy per turbine
                dblField95MWT = Energy.MWT_NoOfTurbines * by_ann * (dblField18aaMWT ^ 3) * 1.9 * days_year

                'Field 95MWT Value of electricity generated by the turbines = Calculations.dblField95MWT /100 * Calculations.dblProducedPriceMWT

                '70% of the electricity generated by the turbine is assumed to be used locally,
                'the rest is exported to the grid

                If fCommunity Then
                    If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                        dblLocalHeatOfElectricity = Calculations.dblCommunityOnPeakPrice
                    Else
                        dblLocalHeatOfElectricity = Calculations.dblCommunityPumpFanPrice
                    End If
                Else
                    ' Outside community schemes, wind power is always valued at the on-peak price.
                    ' It has no tariff branches as PV has.
                    dblLocalHeatOfElectricity = Calculations.dblConventionalOnPeakPrice
                End If

                strWhere = "FuelType = " & sqlText("Electricity (sold to grid)")
                If sqlOpenDR(dbReader, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then dblSavedPriceMWT = CDbl(dbReader("UnitPrice")) Else dblSavedPriceMWT = 5.7
                sqlCloseDR(dbReader)
                ' Weighting for power used locally (70%) versus exported (30%).
                dblMWT3 = 0.7

                Calculations.dblField95MWT = dblField95MWT
                Calculations.dblProducedPriceMWT = dblMWT3 * dblLocalHeatOfElectricity + (1.0 - dblMWT3) * dblSavedPriceMWT
                Calculations.dblField95aMWT = Calculations.dblField95MWT * Calculations.dblProducedPriceMWT * 0.01

                strFuelType = "Electricity (displaced from grid)"
                strWhere = "FuelType = " & sqlText(strFuelType)
                If sqlOpenDR(dbReader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                    Calculations.dblSavedEmissionsMWT = CDbl(dbReader("EmissionsFactor"))
                    Calculations.dblSavedPrimaryEnergyMWT = CDbl(dbReader("PrimaryEnergyFactor"))
                Else
                    Calculations.dblSavedEmissionsMWT = 0.0
                    Calculations.dblSavedPrimaryEnergyMWT = 0.0
                End If
                sqlCloseDR(dbReader)

                Calculations.dblField110MWT = Calculations.dblField95MWT * Calculations.dblSavedEmissionsMWT
                Calculations.dblField110MWTPrimaryEnergy = Calculations.dblField95MWT * (Calculations.dblSavedPrimaryEnergyMWT)

            End If

        Else
            'Inputs not calculated
            Calculations.dblField95MWT = 0.0
            Calculations.dblProducedPriceMWT = 0.0
            Calculations.dblField95aMWT = 0.0
            Calculations.dblSavedEmissionsMWT = 0.0
            Calculations.dblSavedPrimaryEnergyMWT = 0.0
            Calculations.dblField110MWT = 0.0
            Calculations.dblField110MWTPrimaryEnergy = 0.0

        End If

        CO2.dblField96MWT = 0.0
        CO2.dblUsedEmissionsMWT = 0.0
        CO2.dblUsedPrimaryEnergyMWT = 0.0

        Return fOK
    End Function

    ''' <summary>
    ''' Heat exchanger: the entered energy saving is valued as electricity and credited at the grid
    ''' displacement factor.
    ''' </summary>
    Private Function CalculateSAP_HE(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef CO2 As CO2Record, ByVal fCommunity As Boolean) As Boolean
        'Outputs:	Calculations.dblField95HE
        '           Calculations.dblProducedPriceHE
        '           Calculations.dblField95aHE
        '           Calculations.dblSavedEmissionsHE
        '           Calculations.dblField110HE
        '           CO2.dblField96HE
        '           CO2.dblUsedEmissionsHE

        'Variables
        Dim dblSavedPriceHE As Double   '(Lookup:  Price of electricity sold to the grid)
        Dim dblHE3 As Double          '(Calculation:  weighting factor used to weight average cost of fuel used locally vs fuel sold to grid.)
        Dim dblLocalHeatOfElectricity As Double
        Dim dbReader As SqlDataReader = Nothing
        Dim strWhere As String
        Dim fOK As Boolean = True

        'Calculate heat exchangers

        If Energy.HEPresent Then

            '(Lookup:  Value of electricity taken from the national grid)
            If fCommunity Then
                If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                    dblLocalHeatOfElectricity = Calculations.dblCommunityOnPeakPrice
                Else
                    dblLocalHeatOfElectricity = Calculations.dblCommunityPumpFanPrice
                End If
            Else
                dblLocalHeatOfElectricity = Calculations.dblConventionalOnPeakPrice
            End If

            strWhere = "FuelType = " & sqlText("Electricity (sold to grid)")
            If sqlOpenDR(dbReader, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then dblSavedPriceHE = CDbl(dbReader("UnitPrice")) Else dblSavedPriceHE = 5.7
            sqlCloseDR(dbReader)
            ' 40% of the saved energy is valued at the local price and 60% at the export price.
            dblHE3 = 0.4

            'Field 95HE	Energy saved by the heat exchanger
            Calculations.dblField95HE = Energy.HEEnergySaved

            Calculations.dblProducedPriceHE = dblHE3 * dblLocalHeatOfElectricity + (1.0 - dblHE3) * dblSavedPriceHE
            Calculations.dblField95aHE = Calculations.dblField95HE * Calculations.dblProducedPriceHE * 0.01

            'The saved energy always displaces grid electricity.
            Dim strFuelType As String = "Electricity (displaced from grid)"

            strWhere = "FuelType = " & sqlText(strFuelType)
            If sqlOpenDR(dbReader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblSavedEmissionsHE = CDbl(dbReader("EmissionsFactor"))
                Calculations.dblSavedPrimaryEnergyHE = CDbl(dbReader("PrimaryEnergyFactor"))
            Else
                Calculations.dblSavedEmissionsHE = 0.0
                Calculations.dblSavedPrimaryEnergyHE = 0.0
            End If
            sqlCloseDR(dbReader)

            'Field 110HE	Saving made because the energy saved (Field 95HE) displaces electricity from the grid	= Field 95HE * CO2 emission rate of national grid electricity
            Calculations.dblField110HE = Calculations.dblField95HE * Calculations.dblSavedEmissionsHE
            Calculations.dblField110HEPrimaryEnergy = Calculations.dblField95HE * (Calculations.dblSavedPrimaryEnergyHE)

        Else
            'Inputs not calculated
            Calculations.dblField95HE = 0.0
            ' dblHE3 and both prices are still at their default of 0 in this branch, so this
            ' yields 0.
            Calculations.dblProducedPriceHE = dblHE3 * dblLocalHeatOfElectricity + (1.0 - dblHE3) * dblSavedPriceHE
            Calculations.dblField95aHE = Calculations.dblField95HE * Calculations.dblProducedPriceHE * 0.01
            Calculations.dblSavedEmissionsHE = 0.0
            Calculations.dblSavedPrimaryEnergyHE = 0.0
            Calculations.dblField110HE = 0.0
            Calculations.dblField110HEPrimaryEnergy = 0.0
        End If

        CO2.dblField96HE = 0.0
        CO2.dblUsedEmissionsHE = 0.0
        CO2.dblUsedPrimaryEnergyHE = 0.0

        Return fOK
    End Function

    ''' <summary>
    ''' Saved and used fuels are priced and rated separately. dblUsedPriceNT and dblUsedCostNT are
    ''' returned through ByRef, not stored in Calculations.
    ''' </summary>
    Private Function CalculateSAP_NT(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef CO2 As CO2Record, _
                                     ByRef dblUsedPriceNT As Double, ByRef dblUsedCostNT As Double, ByVal fCommunity As Boolean) As Boolean
        'Notes on implementation of NT scheme.
        'This scheme calculates the saving from the energy saved and the energy used according to user input,
        '   each with its own fuel type. The fuel prices, CO2 emission factors and primary energy
        '   factors are looked up for the saved fuel and for the used fuel.

        'Outputs:   Calculations.dblField95NT, Calculations.dblSavedPriceNT, Calculations.dblField95aNT,
        '           Calculations.dblField96NT, dblUsedPriceNT, dblUsedCostNT,
        '           Calculations.dblSavedEmissionsNT, Calculations.dblUsedEmissionsNT
        '           Calculations.dblField110NT, Calculations.dblField111NT

        'Variables
        Dim fOK As Boolean = True

        Dim dbReader As SqlDataReader = Nothing
        Dim strWhere As String
        Dim strFuelType As String

        If Energy.NTPresent Then

            'Calculate the saved price of the NT fuel
            '(Lookup: NTFuelSaved)
            If Energy.NTFuelSaved = "Electricity (standard)" Then
                ' The price table lists standard electricity as "Electricity (standard tariff)",
                ' but the emissions table calls it "Electricity" (see below). The two mappings
                ' must stay separate.
                strFuelType = "Electricity (standard tariff)"
            Else
                strFuelType = Energy.NTFuelSaved
            End If

            strWhere = "FuelType = " & sqlText(strFuelType)
            ' If the lookup finds no row, dblSavedPriceNT keeps whatever value it had before this
            ' call. It is not reset.
            If sqlOpenDR(dbReader, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblSavedPriceNT = CDbl(dbReader("UnitPrice"))
            End If
            sqlCloseDR(dbReader)

            'Calculate the used price of the NT fuel
            If Energy.NTFuelUsed = "Electricity (standard)" Then
                strFuelType = "Electricity (standard tariff)"
            Else
                strFuelType = Energy.NTFuelUsed
            End If

            strWhere = "FuelType = " & sqlText(strFuelType)
            ' Likewise, the ByRef dblUsedPriceNT keeps the caller's value when no row is found.
            If sqlOpenDR(dbReader, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then
                dblUsedPriceNT = CDbl(dbReader("UnitPrice"))
            End If
            sqlCloseDR(dbReader)

            '(Lookup:  NTEnergySaved)
            Calculations.dblField95NT = Energy.NTEnergySaved

            'Field 95NTa	Value of saved fuel = Calculations.dblField95NT * Calculations.dblSavedPriceNT / 100

            Calculations.dblField95aNT = Calculations.dblField95NT * Calculations.dblSavedPriceNT * 0.01

            '(Lookup:  NTEnergyUsed)
            Calculations.dblField96NT = Energy.NTEnergyUsed

            ' The cost of the fuel used also divides its price by 100.
            dblUsedCostNT = Calculations.dblField96NT * dblUsedPriceNT * 0.01

            'Field 110NT	Saving made because energy is used more efficiently = Field 95NT * CO2 emission rate of saved fuel

            '(Lookup:  FuelType of the saved fuel)
            If Contains(Energy.NTFuelSaved, "Anthracite") = True Then
                strFuelType = "Anthracite"
            Else
                If IsWood(Energy.NTFuelSaved) = True Then
                    strFuelType = "Wood"
                Else
                    If Energy.NTFuelSaved = "Electricity (standard)" Then
                        strFuelType = "Electricity"
                    Else
                        strFuelType = Energy.NTFuelSaved
                    End If
                End If
            End If

            strWhere = "FuelType = " & sqlText(strFuelType)
            If sqlOpenDR(dbReader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblSavedEmissionsNT = CDbl(dbReader("EmissionsFactor"))
                Calculations.dblSavedPrimaryEnergyNT = CDbl(dbReader("PrimaryEnergyFactor"))
            Else
                Calculations.dblSavedEmissionsNT = 0.0
                Calculations.dblSavedPrimaryEnergyNT = 0.0
            End If
            sqlCloseDR(dbReader)

            '(Lookup:  FuelType of the used fuel)
            If Contains(Energy.NTFuelUsed, "Anthracite") = True Then
                strFuelType = "Anthracite"
            Else
                If IsWood(Energy.NTFuelUsed) = True Then
                    strFuelType = "Wood"
                Else
                    If Energy.NTFuelUsed = "Electricity (standard)" Then
                        strFuelType = "Electricity"
                    Else
                        strFuelType = Energy.NTFuelUsed
                    End If
                End If
            End If

            strWhere = "FuelType = " & sqlText(strFuelType)
            If sqlOpenDR(dbReader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblUsedEmissionsNT = CDbl(dbReader("EmissionsFactor"))
                Calculations.dblUsedPrimaryEnergyNT = CDbl(dbReader("PrimaryEnergyFactor"))
            Else
                Calculations.dblUsedEmissionsNT = 0.0
                Calculations.dblUsedPrimaryEnergyNT = 0.0
            End If
            sqlCloseDR(dbReader)

            Calculations.dblField110NT = Calculations.dblField95NT * Calculations.dblSavedEmissionsNT
            Calculations.dblField110NTPrimaryEnergy = Calculations.dblField95NT * (Calculations.dblSavedPrimaryEnergyNT)

            'Field 111NT	Emissions of the used fuel = Field 96NT * CO2 emission rate of used fuel

            Calculations.dblField111NT = Calculations.dblField96NT * Calculations.dblUsedEmissionsNT
            Calculations.dblField111NTPrimaryEnergy = Calculations.dblField96NT * (Calculations.dblUsedPrimaryEnergyNT)

        Else
            'Inputs not calculated
            Calculations.dblField95NT = 0.0
            Calculations.dblSavedPriceNT = 0.0
            Calculations.dblField95aNT = 0.0
            Calculations.dblField96NT = 0.0
            dblUsedPriceNT = 0.0
            dblUsedCostNT = 0.0
            Calculations.dblSavedEmissionsNT = 0.0
            Calculations.dblSavedPrimaryEnergyNT = 0.0
            Calculations.dblUsedEmissionsNT = 0.0
            Calculations.dblUsedPrimaryEnergyNT = 0.0
            Calculations.dblField110NT = 0.0
            Calculations.dblField110NTPrimaryEnergy = 0.0
            Calculations.dblField111NT = 0.0
            Calculations.dblField111NTPrimaryEnergy = 0.0
        End If

        Return fOK
    End Function

    ''' <summary>
    ''' Community hot water only. The result reflects only whether the distribution loss row was
    ''' found.
    ''' </summary>
    Private Function CalculateDHWonly(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs) As Boolean
        'Community hot water only: applies the distribution loss factor of the mains
        'distribution type to the heat and hot water delivered.

        Dim dblFieldHDemandTemperatureRise As Double    '(Lookup:  distribution loss factor)
        Dim fOK As Boolean
        Dim dblHH4 As Double
        Dim dblField3aHeat As Double
        Dim dblField3aDHW As Double
        Dim dblField3ab_Heat As Double
        Dim dblField3ab_DHW As Double
        Dim dblField3b_Heating As Double
        Dim dblField3b_DHW As Double
        Dim dblField87a_DHW As Double
        Dim dblField87b_DHW As Double
        Dim dbReader As SqlDataReader = Nothing
        Dim strWhere As String

        ' dblHH4 is fixed at 100, so its zero checks always pass and the "* 100.0" then "/ dblHH4"
        ' cancel out. Each result is the input times its fraction times the loss factor, e.g.
        ' Field51 = 3000 and Factor = 1.05 give 3150.
        dblHH4 = 100.0

        ' With CHP, both heat and hot water fractions are 1. Otherwise only hot water counts.
        If Energy.DHWonlyType = "Community DHW only - CHP" Then
            dblField3aHeat = 1.0
            dblField3aDHW = 1.0
        Else
            dblField3aHeat = 0.0
            dblField3aDHW = 1.0
        End If

        strWhere = "MainsDistributionType = " & sqlText(Energy.DHWonlyMainsDistributionType)

        ' If no row matches the mains distribution type, the function returns False and the
        ' community Field87 values are left untouched.
        fOK = sqlOpenDR(dbReader, "983 RdSAP2005-SAP - Distribution Loss Factor", Nothing, strWhere, Nothing, 0, 1)
        If fOK Then
            dblFieldHDemandTemperatureRise = CDbl(dbReader("Factor"))

            dblField3ab_Heat = Calculations.dblField81 * dblField3aHeat * 100.0
            If dblField3ab_Heat <> 0.0 And dblHH4 <> 0.0 Then
                dblField3b_Heating = dblField3ab_Heat / dblHH4 * dblFieldHDemandTemperatureRise
            Else
                dblField3b_Heating = 0.0
            End If

            dblField3ab_DHW = Calculations.dblField81 * dblField3aDHW * 100.0
            dblField87a_DHW = Calculations.dblField51 * dblField3aHeat * 100.0
            dblField87b_DHW = Calculations.dblField51 * dblField3aDHW * 100.0

            If dblHH4 <> 0.0 Then
                If dblField3ab_DHW <> 0.0 Then
                    dblField3b_DHW = dblField3ab_DHW / dblHH4 * dblFieldHDemandTemperatureRise
                End If
                ' The CHP share is stored only for CHP schemes. Otherwise it is set to 0.
                If Energy.DHWonlyType = "Community DHW only - CHP" Then
                    Calculations.dblCommunityField87a_DHW = dblField87a_DHW / dblHH4 * dblFieldHDemandTemperatureRise
                Else
                    Calculations.dblCommunityField87a_DHW = 0.0
                End If
                Calculations.dblCommunityField87b_DHW = dblField87b_DHW / dblHH4 * dblFieldHDemandTemperatureRise
            Else
                Calculations.dblCommunityField87a_DHW = 0.0
                Calculations.dblCommunityField87b_DHW = 0.0
            End If
        End If
        sqlCloseDR(dbReader)
        CalculateDHWonly = fOK
    End Function

    ''' <summary>
    ''' Wind speed correction for terrain and hub height. An exact height row is used directly.
    ''' Otherwise the value is interpolated between a lower and an upper row.
    ''' </summary>
    Private Function GetWindSpeedCorrectionFactor(ByVal strTerrainType As String, ByVal dblTurbineHeight As Double) As Double
        Dim dblCorrectionFactor As Double = 0.0
        Dim dblBottomHeight As Double
        Dim dblBottomFactor As Double
        Dim dblTopHeight As Double
        Dim dblTopFactor As Double
        Dim dbReader As SqlDataReader = Nothing
        Dim strSQL As String
        Dim fFound As Boolean = False
        Dim fFoundLower As Boolean = False
        Dim fOK As Boolean

        strSQL = Nothing
        ' TOP 1 takes a single matching row. Duplicate rows for the same terrain and height are
        ' not averaged.
        strSQL &= "SELECT TOP 1 [983 RdSAP2005-SAP - Wind Speed Correction Factors].* "
        strSQL &= "FROM [983 RdSAP2005-SAP - Wind Speed Correction Factors] "
        strSQL &= "WHERE (TerrainType = " & _
                   sqlText(strTerrainType) & _
                   " AND Height = " & _
                   CStr(dblTurbineHeight) & _
                   ")"
        fOK = sqlOpenDR2(dbReader, strSQL, 1)
        If fOK Then
            fFound = True
            dblCorrectionFactor = CDbl(dbReader("Factor"))
        End If
        sqlCloseDR(dbReader)


        ' Takes the lower row with the largest factor rather than the largest height.
        ' Interpolation only uses this row if no row matches the height exactly.
        strSQL = Nothing
        strSQL &= "SELECT TOP 1 [983 RdSAP2005-SAP - Wind Speed Correction Factors].* "
        strSQL &= "FROM [983 RdSAP2005-SAP - Wind Speed Correction Factors] "
        strSQL &= "WHERE (TerrainType = " & _
                   sqlText(strTerrainType) & _
                   " AND Height < " & _
                   CStr(dblTurbineHeight) & _
                   ") "
        strSQL &= "ORDER BY Factor DESC"

        If Not fFound Then
            fOK = sqlOpenDR2(dbReader, strSQL, 1)
            If fOK Then
                fFoundLower = True
                dblBottomHeight = CDbl(dbReader("Height"))
                dblBottomFactor = CDbl(dbReader("Factor"))
            End If
            sqlCloseDR(dbReader)
        End If

        strSQL = Nothing
        strSQL &= "SELECT TOP 1 [983 RdSAP2005-SAP - Wind Speed Correction Factors].* "
        strSQL &= "FROM [983 RdSAP2005-SAP - Wind Speed Correction Factors] "
        strSQL &= "WHERE (TerrainType = " & _
                   sqlText(strTerrainType) & _
                   " AND Height > " & _
                   CStr(dblTurbineHeight) & _
                   ") "
        ' Takes the upper row with the smallest factor. It is queried only when a lower row was
        ' found.
        strSQL &= "ORDER BY Factor"

        If fFoundLower Then
            fOK = sqlOpenDR2(dbReader, strSQL, 1)
            If fOK Then
                dblTopHeight = CDbl(dbReader("Height"))
                dblTopFactor = CDbl(dbReader("Factor"))
            Else
                ' With no row above the height, the lower row's factor is returned as it stands.
                ' With no exact, lower or upper row, the result stays 0.
                fFoundLower = False
                dblCorrectionFactor = dblBottomFactor
            End If
            sqlCloseDR(dbReader)
        End If

        If fFoundLower Then
            'Interpolate between the factors for the heights below and above the turbine height
            dblCorrectionFactor = InterPolate(dblBottomHeight, dblTopHeight, dblTurbineHeight, dblBottomFactor, dblTopFactor)
        End If

        Return dblCorrectionFactor
    End Function


End Class
