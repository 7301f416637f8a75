' Grades a dwelling's main heating, hot water and lighting into word bands from "Very poor" to
' "Very good", for running cost and for emissions. The two heating routines first work out a cost
' and a CO2 figure per unit of useful heat: a price or emissions factor divided by an efficiency
' percentage and multiplied by 100. Space heating also applies control and responsiveness
' penalties, and hot water applies cylinder-thermostat and solar adjustments. The figures are then
' compared with fixed thresholds. Lighting is banded only from the share of low-energy bulbs.
' Every band passes through ChangeEnergyBand before it reaches the caller, and Option Compare Text
' makes every string equality and Select Case test here case-insensitive.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface


    ' *****************************************************************************************************************
    ' Local constants
    ' *****************************************************************************************************************

    ' *****************************************************************************************************************
    ' Local routines
    ' *****************************************************************************************************************

    ' find energy band from runtime calculations for costs
    ' costs compared against those for gas boiler and radiators (based on SAP 2005)

    ''' <summary>
    ''' Find the space/water heating costs and emissions bands for a given condition of primary heating, adjust for the emitter/control responsiveness
    ''' </summary>
    ''' <param name="strBandCost">Energy band for costs (output)</param>
    ''' <param name="strBandEmissions">Energy band for emissions (output)</param>
    ''' <param name="strPrimaryHeatingType1">Select first primary heating from SAP 2009 table 4a</param>
    ''' <param name="strPrimaryHeatingType2">Select first primary heating from SAP 2009 table 4a</param>
    ''' <param name="strPrimaryHeatingType3">Select first primary heating from SAP 2009 table 4a</param>
    ''' <param name="strPrimaryHeatingType4">Select first primary heating from SAP 2009 table 4a</param>
    ''' <param name="intPrimaryHeatingGroup">Heating group from SAP 2009 table 2</param>
    ''' <param name="dblBoilerEfficiency">Boiler efficiency (SEDBUK)</param>
    ''' <param name="dblUnitPrice">Unit prices For electricity/gas...</param>
    ''' <param name="strUnderfloorHeatingType">Under floor heating that affects boiler efficiency</param>
    ''' <remarks>SAP 2009 table 3a to decide space heating bands</remarks>
    ''' <remarks>RdSAP 2009 section 12: energy costs for space heating</remarks>
    Private Sub GetMainHeatingEnergyBand(ByRef strBandCost As String, ByRef strBandEmissions As String, _
                                         strPrimaryHeatingType1 As String, _
                                         strPrimaryHeatingType2 As String, _
                                         strPrimaryHeatingType3 As String, _
                                         strPrimaryHeatingType4 As String, _
                                         intPrimaryHeatingGroup As Integer, _
                                         dblBoilerEfficiency As Double, _
                                         dblUnitPrice As Double, _
                                         strUnderfloorHeatingType As String, _
                                         strBoilerSelect As String, _
                                         Optional strRegion As String = Nothing, _
                                         Optional strMeterType As String = Nothing)

        ' dblCO2CostFactor first holds cost per unit of heat (unit price / efficiency * 100, so
        ' 3.5 at 70% gives 5.0) and is later reused for the adjusted emissions figure. Zero
        ' efficiency gives Infinity and so "Very poor". If the price is also zero the result is
        ' NaN, no threshold matches, and the output keeps the value it came in with.
        Dim dblResult As Double, dblSpaceHeatingCost As Double
        Dim dblCO2CostFactor As Double, dblCO2Factor As Double
        Dim dblEnergyCostFactor As Double
        Dim dblResponsiveness As Double
        Dim fSuitableUnderfloorHeating As Boolean

        ' change to edition 9.87 tables
        If strRegion = "Scotland" And strMeterType = "24-hour" _
            And strPrimaryHeatingType2 = "Electricity (7-hour off-peak)" _
            And strPrimaryHeatingType3 = "Storage rads off peak" Then
            ' The heating type parameters are ByVal, so this rewrite changes only the local
            ' copies. Both later lookups, and the gas/LPG tests, then see the 24-hour fuel and
            ' storage type instead of the off-peak ones.
            strPrimaryHeatingType2 = "Electricity (24-hour)"
            strPrimaryHeatingType3 = "Storage htrs 24 hour"
        End If

        ' calculate cost/CO2 factor according to heating type
        dblCO2CostFactor = dblUnitPrice / dblBoilerEfficiency * 100

        ' record CO2 emission factor
        Dim strWhere As String = "FuelType = " & sqlText(strPrimaryHeatingType2)
        ' objCO2 receives both database lookups in turn: first the emissions factor, then the
        ' responsiveness value.
        Dim objCO2 As Object = Nothing

        ' Fuel names are collapsed to a single table key before the lookup. Any name containing
        ' "Anthracite" is tested first, then wood, then electric. Any other fuel is matched by its
        ' exact name.
        If Contains(strPrimaryHeatingType2, "Anthracite") Then
            strWhere = "FuelType = " & sqlText("Anthracite")
        Else
            If IsWood(strPrimaryHeatingType2) Then
                strWhere = "FuelType = " & sqlText("Wood")
            Else
                If IsElectric(strPrimaryHeatingType2) Then
                    strWhere = "FuelType = " & sqlText("Electricity")
                End If
            End If
        End If

        ' Reads the EmissionsFactor column of the emissions table for the chosen fuel row.
        sqlFindField("983 RdSAP2005-SAP - CO2 Emissions", "EmissionsFactor", objCO2, strWhere, Nothing)
        dblCO2Factor = NullToDouble(objCO2)

        ' Emissions per unit of useful heat. For example, a factor of 0.194 at 80% efficiency
        ' gives 0.2425.
        dblResult = dblCO2Factor / dblBoilerEfficiency * 100

        ' allow for control/responsiveness characteristics, RdSAP 2009, section 9.3.5
        ' take account of underfloor heating if appropriate
        Select Case strUnderfloorHeatingType
            ' All three underfloor emitter types count as fully responsive (1) and are exempt from
            ' the group 2 penalty below. Every other emitter gets 0.7.
            Case "Pipes in concrete slab"
                dblResponsiveness = 1
                fSuitableUnderfloorHeating = True
            Case "Pipes in insulated timber floor"
                dblResponsiveness = 1
                fSuitableUnderfloorHeating = True
            Case "Pipes in screed above insulation"
                dblResponsiveness = 1
                fSuitableUnderfloorHeating = True
            Case Else
                dblResponsiveness = 0.7
                fSuitableUnderfloorHeating = False
        End Select
        ' For a boiler taken from the source list or a manufacturer's declared value, the
        ' responsiveness is read from the heating systems table. The column depends on the emitter
        ' type, and the row must match all four heating type strings.
        If strBoilerSelect = SAP2005Calculations.BOILER_SOURCE_LIST Or strBoilerSelect = "Manufacturers Declared Value" Then
            Dim strResponsiveness As String
            Select Case strUnderfloorHeatingType
                Case "Pipes in concrete slab"
                    strResponsiveness = "ResponsivenessUnderfloorConcrete"
                Case "Pipes in insulated timber floor"
                    strResponsiveness = "ResponsivenessUnderfloorChipboard"
                Case "Pipes in screed above insulation"
                    strResponsiveness = "ResponsivenessUnderfloorScreed"
                Case Else
                    strResponsiveness = "ResponsivenessRadiators"
            End Select
            strWhere = "PrimaryHeatingType = " & sqlText(strPrimaryHeatingType1) _
                & " AND PrimaryHeatingFuel = " & sqlText(strPrimaryHeatingType2) _
                & " AND BoilerType = " & sqlText(strPrimaryHeatingType3) _
                & " AND BoilerOptions = " & sqlText(strPrimaryHeatingType4)
            ' This overwrites dblEnergyCostFactor with the stored responsiveness for that heating
            ' system.
            sqlFindField("983 RdSAP2005-SAP - Heating Systems", strResponsiveness, objCO2, strWhere, Nothing)
            dblEnergyCostFactor = NullToDouble(objCO2)
        Else
            ' Otherwise fixed values are used. If the emitter is not underfloor and
            ' strBoilerSelect matches none of the four database constants, the factor stays at its
            ' default of 0, which gives the largest multiplier below (1.29).
            Select Case strUnderfloorHeatingType
                Case "Pipes in concrete slab"
                    dblEnergyCostFactor = 0.25
                Case "Pipes in insulated timber floor"
                    dblEnergyCostFactor = 1
                Case "Pipes in screed above insulation"
                    dblEnergyCostFactor = 0.75
                Case Else
                    If strBoilerSelect = BOILER_SOURCE_DATABASE_GAS Then
                        dblEnergyCostFactor = 1
                    Else
                        If strBoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Then
                            dblEnergyCostFactor = 0.75
                        Else
                            If strBoilerSelect = BOILER_SOURCE_DATABASE_COOKER Then
                                dblEnergyCostFactor = 1
                            Else
                                If strBoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then
                                    dblEnergyCostFactor = 1
                                End If
                            End If
                        End If
                    End If
            End Select
        End If

        ' The multiplier is 1 + 0.29 * (1 - factor). A factor of 1 leaves the figure unchanged,
        ' 0.75 gives 1.0725 and 0.25 gives 1.2175. For example, a cost of 2.4 becomes 2.574, which
        ' moves it from "Good" to "Average".
        dblSpaceHeatingCost = dblCO2CostFactor * (1 + 0.29 * (1 - dblEnergyCostFactor))
        ' From here dblCO2CostFactor holds the emissions figure with the same responsiveness
        ' multiplier applied.
        dblCO2CostFactor = dblResult * (1 + 0.29 * (1 - dblEnergyCostFactor))
        ' Group 2 heating without suitable underfloor emitters divides both figures by 0.7,
        ' roughly a 43% increase. For example, a cost of 2.0 becomes 2.857, which is "Average".
        If intPrimaryHeatingGroup = 2 And Not fSuitableUnderfloorHeating Then
            dblSpaceHeatingCost = dblSpaceHeatingCost / dblResponsiveness
            dblCO2CostFactor = dblCO2CostFactor / dblResponsiveness
        End If

        ' find energy cost band for heating types:
        If IsCommunity(strPrimaryHeatingType1) Then
            strBandCost = "Good"

        ElseIf (strPrimaryHeatingType2 = "Gas" Or strPrimaryHeatingType2 = "LPG") And intPrimaryHeatingGroup = 1 And dblBoilerEfficiency >= 90 Then
            strBandCost = "Very good"

        Else
            ' Each boundary value belongs to the better band: exactly 1.8 is "Very good", exactly
            ' 2.5 is "Good", exactly 3.5 is "Average" and exactly 5 is "Poor".
            If dblSpaceHeatingCost <= 1.8 Then
                strBandCost = "Very good"

            ElseIf (dblSpaceHeatingCost > 1.8) And (dblSpaceHeatingCost <= 2.5) Then
                strBandCost = "Good"

            ElseIf (dblSpaceHeatingCost > 2.5) And (dblSpaceHeatingCost <= 3.5) Then
                strBandCost = "Average"

            ElseIf dblSpaceHeatingCost > 3.5 And (dblSpaceHeatingCost <= 5) Then
                strBandCost = "Poor"

            ElseIf dblSpaceHeatingCost > 5 Then
                strBandCost = "Very poor"
            End If
        End If

        ' find energy band for emissions:
        If IsCommunityBoilers(strPrimaryHeatingType1) Then
            strBandEmissions = "Good"

        ElseIf IsCHP(strPrimaryHeatingType1) Then
            strBandEmissions = "Very good"

        ElseIf (strPrimaryHeatingType2 = "Gas" Or strPrimaryHeatingType2 = "LPG") And intPrimaryHeatingGroup = 1 And dblBoilerEfficiency >= 90 Then
            strBandEmissions = "Very good"

        Else
            ' The emissions thresholds are 0.22, 0.3, 0.4 and 0.5, and each boundary value again
            ' falls in the better band.
            If dblCO2CostFactor <= 0.22 Then
                strBandEmissions = "Very good"

            ElseIf (dblCO2CostFactor > 0.22) And (dblCO2CostFactor <= 0.3) Then
                strBandEmissions = "Good"

            ElseIf (dblCO2CostFactor > 0.3) And (dblCO2CostFactor <= 0.4) Then
                strBandEmissions = "Average"

            ElseIf dblCO2CostFactor > 0.4 And (dblCO2CostFactor <= 0.5) Then
                strBandEmissions = "Poor"

            ElseIf dblCO2CostFactor > 0.5 Then
                strBandEmissions = "Very poor"
            End If
        End If

        ' Both output bands are passed through ChangeEnergyBand before the ByRef values return to
        ' the caller.
        ChangeEnergyBand(strBandCost)
        ChangeEnergyBand(strBandEmissions)

    End Sub

    ''' <summary>
    ''' Find the water heating costs and emissions bands, adjust for solar water heating
    ''' </summary>
    ''' <param name="strBandCost">Energy band (output)</param>
    ''' <param name="strBandEmissions">Energy band (output)</param>
    ''' <param name="strPrimaryHeatingType1">Select first primary heating from SAP 2009 table 4a</param>
    ''' <param name="strPrimaryHeatingType2">Select first primary heating from SAP 2009 table 4a</param>
    ''' <param name="intPrimaryHeatingGroup">Heating group from SAP 2009 table 2</param>
    ''' <param name="dblBoilerEfficiency">Boiler efficiency (SEDBUK)</param>
    ''' <param name="dblNormalPrice">Normal cost/energy costing factor</param>
    ''' <param name="fSolarHeatingPresent">True if solar heating detected</param>
    ''' <remarks>SAP 2009 table 3b</remarks>
    ''' <remarks>RdSAP 2009 section 13: energy costs for water heating</remarks>
    Private Sub GetWaterHeatingEnergyBand(ByRef strBandCost As String, ByRef strBandEmissions As String,
                                          strPrimaryHeatingType1 As String, _
                                          strPrimaryHeatingType2 As String, _
                                          intPrimaryHeatingGroup As Integer, _
                                          dblBoilerEfficiency As Double, _
                                          fCylinderStatPresent As Boolean, _
                                          dblWaterHeatingEfficiency As Double, _
                                          dblWaterHeatingEfficiencyAdjustment As Double, _
                                          dblNormalPrice As Double, _
                                          dblEmissionsFactor As Double, _
                                          dblOnPeakFraction As Double, _
                                          dblOnPeakPrice As Double, _
                                          dblOffPeakFraction As Double, _
                                          dblOffPeakPrice As Double, _
                                          fSolarHeatingPresent As Boolean)

        ' The efficiency adjustment is subtracted from the ByVal efficiency before any division,
        ' so 80 with an adjustment of 5 uses 75 in every figure below.
        Dim dblWaterHeatingCost As Double, dblResult As Double
        Dim dblAdjustedPrice As Double = 0
        ' The blended electric price is used only when all four peak values are positive and the
        ' normal price is exactly zero. Otherwise the normal price is used, even if it is zero.
        Dim fPriceAdjusted As Boolean

        ' allow for any boiler/alternative efficiency adjustment (for example Gas combi, WHRS)
        dblWaterHeatingEfficiency = dblWaterHeatingEfficiency - dblWaterHeatingEfficiencyAdjustment

        ' price depends on whether on or off peak electric (electric immersion, Table 3b)
        fPriceAdjusted = ((dblOnPeakFraction > 0) And (dblOnPeakPrice > 0) And (dblOffPeakFraction > 0) And (dblOffPeakPrice > 0)) And dblNormalPrice = 0
        ' For example, 0.2 on-peak at 12 plus 0.8 off-peak at 5 gives 6.4. At 100% efficiency that
        ' is a cost of 6.4, which is "Very poor".
        If fPriceAdjusted Then
            dblAdjustedPrice = dblOnPeakFraction * dblOnPeakPrice + dblOffPeakFraction * dblOffPeakPrice
            dblWaterHeatingCost = dblAdjustedPrice / dblWaterHeatingEfficiency * 100
        Else
            dblWaterHeatingCost = dblNormalPrice / dblWaterHeatingEfficiency * 100
        End If

        ' Water emissions use the emissions factor passed in by the caller rather than a table
        ' lookup.
        dblResult = dblEmissionsFactor / dblWaterHeatingEfficiency * 100

        ' find energy cost band for heating types:
        If IsCommunity(strPrimaryHeatingType1) Then
            strBandCost = "Good"

        ElseIf (strPrimaryHeatingType2 = "Gas" Or strPrimaryHeatingType2 = "LPG") And intPrimaryHeatingGroup = 1 And dblBoilerEfficiency >= 90 Then
            ' Without a cylinder thermostat, each cost band is one step worse than the space
            ' heating equivalent. Above 5, the band is "Very poor" either way.
            If fCylinderStatPresent Then
                strBandCost = "Very good"
            Else
                strBandCost = "Good"
            End If

        Else
            ' These are the same thresholds as for space heating, and each boundary value still
            ' belongs to the better band.
            If dblWaterHeatingCost <= 1.8 Then
                If fCylinderStatPresent Then
                    strBandCost = "Very good"
                Else
                    strBandCost = "Good"
                End If

            ElseIf (dblWaterHeatingCost > 1.8) And (dblWaterHeatingCost <= 2.5) Then
                If fCylinderStatPresent Then
                    strBandCost = "Good"
                Else
                    strBandCost = "Average"
                End If

            ElseIf (dblWaterHeatingCost > 2.5) And (dblWaterHeatingCost <= 3.5) Then
                If fCylinderStatPresent Then
                    strBandCost = "Average"
                Else
                    strBandCost = "Poor"
                End If

            ElseIf dblWaterHeatingCost > 3.5 And (dblWaterHeatingCost <= 5#) Then
                If fCylinderStatPresent Then
                    strBandCost = "Poor"
                Else
                    strBandCost = "Very poor"
                End If

            ElseIf dblWaterHeatingCost > 5 Then
                strBandCost = "Very poor"
            End If
        End If

        ' find energy band for emissions:
        If IsCommunityBoilers(strPrimaryHeatingType1) Then
            strBandEmissions = "Good"

        ElseIf IsCHP(strPrimaryHeatingType1) Then
            strBandEmissions = "Very good"

        ElseIf (strPrimaryHeatingType2 = "Gas" Or strPrimaryHeatingType2 = "LPG") And intPrimaryHeatingGroup = 1 And dblBoilerEfficiency >= 90 Then
            If fCylinderStatPresent Then
                strBandEmissions = "Very good"
            Else
                strBandEmissions = "Good"
            End If

        Else
            ' The emissions thresholds match space heating (0.22, 0.3, 0.4, 0.5), and the band is
            ' shifted one step worse when there is no cylinder thermostat.
            If dblResult <= 0.22 Then
                If fCylinderStatPresent Then
                    strBandEmissions = "Very good"
                Else
                    strBandEmissions = "Good"
                End If

            ElseIf (dblResult > 0.22) And (dblResult <= 0.3) Then
                If fCylinderStatPresent Then
                    strBandEmissions = "Good"
                Else
                    strBandEmissions = "Average"
                End If

            ElseIf (dblResult > 0.3) And (dblResult <= 0.4) Then
                If fCylinderStatPresent Then
                    strBandEmissions = "Average"
                Else
                    strBandEmissions = "Poor"
                End If

            ElseIf dblResult > 0.4 And (dblResult <= 0.5) Then
                If fCylinderStatPresent Then
                    strBandEmissions = "Poor"
                Else
                    strBandEmissions = "Very poor"
                End If

            ElseIf dblResult > 0.5 Then
                strBandEmissions = "Very poor"
            End If
        End If

        ' apply 'solar' rules, one band better
        If fSolarHeatingPresent Then
            ' Solar water heating raises each band one step. "Very good" stays as it is, and any
            ' other string passes through unchanged. Because this runs after the fixed community
            ' bands, community heating with solar becomes "Very good".
            Select Case strBandCost
                Case "Very poor"
                    strBandCost = "Poor"
                Case "Poor"
                    strBandCost = "Average"
                Case "Average"
                    strBandCost = "Good"
                Case "Good"
                    strBandCost = "Very good"
            End Select
            Select Case strBandEmissions
                Case "Very poor"
                    strBandEmissions = "Poor"
                Case "Poor"
                    strBandEmissions = "Average"
                Case "Average"
                    strBandEmissions = "Good"
                Case "Good"
                    strBandEmissions = "Very good"
            End Select
        End If

        ' Both outputs go through ChangeEnergyBand after the solar shift, so it sees the final
        ' band.
        ChangeEnergyBand(strBandCost)
        ChangeEnergyBand(strBandEmissions)

    End Sub

    ''' <summary>
    ''' Percentage of lights with low energy bulbs determines energy efficiency ratings from 2002
    ''' </summary>
    ''' <param name="intPercent">Percentage of lights that have low-energy light bulbs</param>
    ''' <returns>Energy Band</returns>
    ''' <remarks>RdSAP 2009, section 15: energy costs for lighting</remarks>
    Private Function GetLightingEnergyBand(intPercent As Integer) As String
        ' The result stays Nothing if no branch below matches.
        Dim strResult As String = Nothing
        ' Percentages above 69 are "Very good", 45 to 69 are "Good" and 25 to 44 are "Average".
        ' For example, 50 gives "Good".
        If intPercent > 69 Then
            strResult = "Very good"
        ElseIf intPercent >= 45 And intPercent <= 69 Then
            strResult = "Good"
        ElseIf intPercent >= 25 And intPercent <= 44 Then
            strResult = "Average"
        ElseIf intPercent >= TARGET_PRESSURE_TEST_LEAKAGE_RATE And intPercent <= 24 Then
            strResult = "Poor"
        ElseIf intPercent <= 9 Then
            strResult = "Very poor"
        End If
        ' The result, which may still be Nothing, goes through ChangeEnergyBand before it is
        ' returned.
        ChangeEnergyBand(strResult)
        Return strResult
    End Function

End Class
