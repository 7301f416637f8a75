' Builds the energy-banding summary of a dwelling by filling a SAP2009EnergyBanding object with an
' element label, a description and cost and CO2 ratings for each of walls, roof, floor, windows,
' one or two main heating systems and their controls, secondary heating, hot water, lighting and
' air tightness. Fabric ratings come from area-weighted U-values taken from the envelope and
' opening lists, and window wording depends on construction types looked up in the SAP_Windows
' table. Price and emission factors for heating are derived from the values already held in the
' SAP2009Calc object; main heating and controls wording and ratings are then handed to
' CalculateEnergyBanding_MH and CalculateEnergyBanding_MHControls. Factors summed for community
' main heating are kept and reused for community hot water, so the main heating section must run
' first. Option Compare Text makes every = and <> string test here, such as those against "None",
' case-insensitive.
Option Compare Text
Option Explicit On
Option Infer Off

Imports System.Data.OleDb
Imports System.String

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Methods: Energy Banding"

    ''' <summary>
    ''' Writes every row of objBanding from the data and from an objCalc that must already hold fuel
    ''' prices, efficiencies and emission factors. The optional flags only change wording or pass
    ''' through to the helper calls. Most factors divide by an efficiency given in percent; a zero
    ''' efficiency gives Infinity or NaN for Double rather than an exception. These values then fall
    ''' into the lowest hot-water band.
    ''' </summary>
    Public Sub CalculateEnergyBanding(ByVal objData As SAP2009Data, _
ByVal objCalc As SAP2009Calculations.SAP2009Calc, _
ByRef objBanding As SAP2009EnergyBanding, _
Optional ByVal fMainHeatingSwitched As Boolean = False, _
Optional ByVal fMainHeatingAssumed As Boolean = False, _
Optional ByVal fSecondaryHeatingAssumed As Boolean = False, _
Optional ByVal fWaterHeatingAssumed As Boolean = False, _
Optional ByVal fSupplementaryImmersion As Boolean = False, _
Optional ByVal fElectricImmersionSeparateCylinder As Boolean = False)

        ' Scratch terms for the CHP emission formula. They are reused by the community main
        ' heating CHP path and by the community hot-water-only CHP path.
        Dim dbl365 As Double
        Dim dbl364 As Double
        Dim dbl362 As Double
        Dim dblField217Ave As Double
        ' Holds the effective fuel price and is reused in turn for main heating 1, main heating 2
        ' and the first hot-water-only community source.
        Dim dblMHMainsGasFuelPrice As Double
        Dim dblMHMainsGasFuelPrice2 As Double
        Dim dblHWMainsGasFuelPrice As Double
        Dim dbl363 As Double
        ' Each QValue accumulates U × area, and its area accumulates area, so QValue / area is the
        ' area-weighted mean U. Walls of 50 m² at 0.3 and 30 m² at 1.5 give 60 / 80 = 0.75.
        Dim dblEnvelopWallsQValue As Double = 0.0#
        Dim dblEnvelopWallsArea As Double = 0.0#
        Dim dblEnvelopRoofsQValue As Double = 0.0#
        Dim dblEnvelopRoofsArea As Double = 0.0#
        Dim dblEnvelopFloorsQValue As Double = 0.0#
        Dim dblEnvelopFloorsArea As Double = 0.0#
        Dim dblOpeningWindowsQValue As Double = 0.0#
        Dim dblOpeningWindowsArea As Double = 0.0#
        ' Sums area only, not U × area, of openings found to be double, triple or secondary
        ' glazed. It is the numerator of the multiple-glazing share.
        Dim dblOpeningWindowsGLQValue As Double = 0.0#
        ' Gates the cylinder-thermostat, solar and insulation adjustments to the hot-water
        ' ratings. It is set on the community, individual-electric and other-water paths, but not
        ' on the hot-water-only community or CHP paths.
        Dim fEnergyDHWBanding As Boolean = False
        Dim fMHControlsEligible1 As Boolean = False
        Dim fMHControlsEligible2 As Boolean = False
        ' Glazing flags are raised per opening during the window loop and combined later to choose
        ' the window wording.
        Dim fSingleAny As Boolean = False
        Dim fDoubleAny As Boolean = False
        Dim fTripleAny As Boolean = False
        Dim fFullSecondary As Boolean = False
        Dim fMainSecondary As Boolean = False
        Dim fMultiple As Boolean = False
        ' Share of the glazing area that is double, triple or secondary glazed, compared against
        ' 30, 79 and 99.
        Dim dblEligibleWe1 As Double
        Dim dblPC As Double
        Dim dblAT1 As Double
        Dim dblField233March As Double
        Dim dblField264March As Double
        Dim dblMHPriceFactor As Double
        Dim dblMHPriceFactor2 As Double
        Dim dblMHEmissionFactor As Double
        Dim dblMHEmissionFactor2 As Double
        Dim dblHWPriceFactor As Double
        Dim dblHWEmissionFactor As Double
        ' The five community heat sources each get a price and an emission term. Sources 3, 4 and
        ' 5 use the Summer, Portion1 and Portion2 names. All start at zero, so a source marked
        ' "None" adds nothing to the sums.
        Dim dblSystemPriceFactor As Double = 0.0#
        Dim dblSystemEmissionFactor As Double = 0.0#
        Dim dblSystemPriceFactor1 As Double = 0.0#
        Dim dblSystemEmissionFactor1 As Double = 0.0#
        Dim dblSystemPriceFactor2 As Double = 0.0#
        Dim dblSystemEmissionFactor2 As Double = 0.0#
        Dim dblSystemPriceFactor2Summer As Double = 0.0#
        Dim dblSystemEmissionFactor2Summer As Double = 0.0#
        Dim dblPortion1Price As Double = 0.0#
        Dim dblSystemEmissionFactor4 As Double = 0.0#
        Dim dblPortion2Price As Double = 0.0#
        Dim dblSystemEmissionFactor5 As Double = 0.0#
        ' strField34 carries each row's element label, strField35 its description, strField37 the
        ' secondary heating fuel, str406 the cylinder thermostat suffix and str426 the air test
        ' suffix.
        Dim str19 As String
        Dim str406 As String = Nothing
        Dim strField35 As String = Nothing
        Dim strField34 As String = Nothing
        Dim strField37 As String
        Dim strResult As String
        Dim str426 As String = Nothing
        Dim strRating As String

        ' Starts as Nothing so that only the room-heater branch of secondary heating adds a fuel
        ' to its description.
        strField37 = Nothing

        ' The connection serves the sqlFindField lookups in the window loop and is closed as the
        ' last step of the method.
        sqlOpenConnection()
        'get envelope element values
        For Each objEnvelope As SAP2009Data_Envelopes In objData.Envelopes
            ' Only typical and party walls, pitched and flat roofs, and ground and heated-basement
            ' floors are counted; other envelope types leave every total unchanged. Net area is
            ' used for both the weighting and the divisor.
            Select Case objEnvelope.EnvelopeTypeCode
                Case sapEnvelopeType.WallTypical, sapEnvelopeType.PartyWall
                    dblEnvelopWallsArea += objEnvelope.AreaNet
                    dblEnvelopWallsQValue += (objEnvelope.UValue * objEnvelope.AreaNet)
                Case sapEnvelopeType.Roof, sapEnvelopeType.FlatRoof
                    dblEnvelopRoofsArea += objEnvelope.AreaNet
                    dblEnvelopRoofsQValue += (objEnvelope.UValue * objEnvelope.AreaNet)
                Case sapEnvelopeType.FloorGroundFloor, sapEnvelopeType.FloorBasementHeatedWith
                    dblEnvelopFloorsArea += objEnvelope.AreaNet
                    dblEnvelopFloorsQValue += (objEnvelope.UValue * objEnvelope.AreaNet)
            End Select
        Next
        ' Openings are counted only if they are glazing and their name does not contain
        ' "Conservatory". VB And evaluates both tests.
        For Each objOpening As SAP2009Data_Openings In objData.Openings
            ' Every counted opening adds to window area and U × area, whether or not the lookup
            ' below succeeds.
            If IsOpeningTypeGlazing(objOpening.OpeningTypeCode) And Not Contains(objOpening.Name, "Conservatory") Then
                dblOpeningWindowsArea += objOpening.Area
                dblOpeningWindowsQValue += (objOpening.UValue * objOpening.Area)
                ' The criteria is built by concatenating the construction code. A failed lookup
                ' raises no glazing flag and adds nothing to the glazed area, so the opening is
                ' treated like single glazing in the wording.
                strTableName = "SAP_Windows"
                strFieldName = "ConstructionType"
                strCriteria = "ConstructionCode = " & objOpening.ConstructionCode
                If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                    strResult = NullToZLS(objResult, Nothing)
                    ' The first matching phrase wins. Single glazing only sets its flag; the other
                    ' three kinds also add their area to the glazed share.
                    If Contains(strResult, "Single glazed") Then
                        fSingleAny = True
                    ElseIf Contains(strResult, "Double glazed") Then
                        fDoubleAny = True
                        dblOpeningWindowsGLQValue += objOpening.Area
                    ElseIf Contains(strResult, "Triple glazed") Then
                        fTripleAny = True
                        dblOpeningWindowsGLQValue += objOpening.Area
                    ElseIf Contains(strResult, "Secondary glazing") Then
                        fFullSecondary = True
                        dblOpeningWindowsGLQValue += objOpening.Area
                    End If
                End If
            End If
        Next

        'set up energy banding data values
        'walls
        If dblEnvelopWallsArea > 0.0# Then
            ' The description shows the formatted value, while the bands test the unformatted
            ' average.
            objBanding.WallsUValue = dblEnvelopWallsQValue / dblEnvelopWallsArea
            strRating = FormatUValue(objBanding.WallsUValue)
            ' Separate Ifs test contiguous ranges: under TARGET_WALL_UVALUE gives 5, up to 0.6
            ' gives 4, up to 1.0 gives 3, up to 1.6 gives 2, above that gives 1. The 0.75 example
            ' above gets 3.
            If objBanding.WallsUValue < TARGET_WALL_UVALUE Then objBanding.WallsCostRating = 5
            If objBanding.WallsUValue >= TARGET_WALL_UVALUE And objBanding.WallsUValue <= 0.6 Then objBanding.WallsCostRating = 4
            If objBanding.WallsUValue > 0.6 And objBanding.WallsUValue <= 1.0 Then objBanding.WallsCostRating = 3
            If objBanding.WallsUValue > 1.0 And objBanding.WallsUValue <= 1.6 Then objBanding.WallsCostRating = 2
            If objBanding.WallsUValue > 1.6 Then objBanding.WallsCostRating = 1
            ' WelshEPC switches every label and description in the method to Welsh wording.
            If objData.WelshEPC Then
                strField34 = "Waliau"
                strField35 = "Trawsyriannedd thermol cyfartalog"
            Else
                strField34 = "Walls"
                strField35 = "Average thermal transmittance"
            End If
            objBanding.WallsElement = strField34
            objBanding.WallsDescription = strField35 & " " & strRating & " W/m²K"
        Else
            ' With no wall area the row is blanked: rating 0 and no label or description.
            objBanding.WallsUValue = 0.0#
            objBanding.WallsCostRating = 0
            objBanding.WallsElement = Nothing
            objBanding.WallsDescription = Nothing
        End If
        ' Fabric, lighting and air tightness rows use the same value for cost and CO2.
        objBanding.WallsCO2Rating = objBanding.WallsCostRating
        'roof
        If objData.WelshEPC Then
            strField34 = "To"
        Else
            strField34 = "Roof"
        End If
        objBanding.RoofElement = strField34
        If dblEnvelopRoofsArea > 0.0# Then
            objBanding.RoofUValue = dblEnvelopRoofsQValue / dblEnvelopRoofsArea
            strRating = FormatUValue(objBanding.RoofUValue)
            ' Roof bands are under 0.15 for 5, up to TARGET_WALL_UVALUE for 4, up to 0.5 for 3, up
            ' to 1.0 for 2, and above for 1. A roof at 0.12 rates 5.
            If objBanding.RoofUValue < 0.15 Then objBanding.RoofCostRating = 5
            If objBanding.RoofUValue >= 0.15 And objBanding.RoofUValue <= TARGET_WALL_UVALUE Then objBanding.RoofCostRating = 4
            If objBanding.RoofUValue > TARGET_WALL_UVALUE And objBanding.RoofUValue <= 0.5 Then objBanding.RoofCostRating = 3
            If objBanding.RoofUValue > 0.5 And objBanding.RoofUValue <= 1.0 Then objBanding.RoofCostRating = 2
            If objBanding.RoofUValue > 1.0 Then objBanding.RoofCostRating = 1
            If objData.WelshEPC Then
                strField35 = "Trawsyriannedd thermol cyfartalog"
            Else
                strField35 = "Average thermal transmittance"
            End If
            objBanding.RoofDescription = strField35 & " " & strRating & " W/m²K"
        Else
            ' No counted roof area is reported as other premises above, with rating 0.
            objBanding.RoofUValue = 0.0#
            objBanding.RoofCostRating = 0
            objBanding.RoofDescription = "(other premises above)"
        End If
        objBanding.RoofCO2Rating = objBanding.RoofCostRating
        'floor
        If objData.WelshEPC Then
            strField34 = "Llawr"
        Else
            strField34 = "Floor"
        End If
        objBanding.FloorElement = strField34
        If dblEnvelopFloorsArea > 0.0# Then
            objBanding.FloorUValue = dblEnvelopFloorsQValue / dblEnvelopFloorsArea
            strRating = FormatUValue(objBanding.FloorUValue)
            ' Floor bands include 0.2 in band 5, unlike the strict lower bounds used for walls and
            ' roof. A floor at 0.5 falls in band 2 (over 0.45, up to 0.7).
            If objBanding.FloorUValue <= 0.2 Then objBanding.FloorCostRating = 5
            If objBanding.FloorUValue > 0.2 And objBanding.FloorUValue <= TARGET_WALL_UVALUE Then objBanding.FloorCostRating = 4
            If objBanding.FloorUValue > TARGET_WALL_UVALUE And objBanding.FloorUValue <= 0.45 Then objBanding.FloorCostRating = 3
            If objBanding.FloorUValue > 0.45 And objBanding.FloorUValue <= 0.7 Then objBanding.FloorCostRating = 2
            If objBanding.FloorUValue > 0.7 Then objBanding.FloorCostRating = 1
            If objData.WelshEPC Then
                strField35 = "Trawsyriannedd thermol cyfartalog"
            Else
                strField35 = "Average thermal transmittance"
            End If
            objBanding.FloorDescription = strField35 & " " & strRating & " W/m²K"
        Else
            ' No counted floor area is reported as other premises below, with rating 0.
            objBanding.FloorUValue = 0.0#
            objBanding.FloorCostRating = 0
            objBanding.FloorDescription = "(other premises below)"
        End If
        objBanding.FloorCO2Rating = objBanding.FloorCostRating
        'windows
        If dblOpeningWindowsArea > 0.0# Then
            If objData.WelshEPC Then
                strField34 = "Ffenestri"
            Else
                strField34 = "Windows"
            End If
            objBanding.WindowsElement = strField34

            ' Windows of 6 m² at 4.8 and 4 m² at 2.0 give 36.8 / 10 = 3.68, which falls in band 2
            ' (over 3.3, up to 4.4).
            objBanding.WindowsUValue = dblOpeningWindowsQValue / dblOpeningWindowsArea
            If objBanding.WindowsUValue < 1.7 Then objBanding.WindowsCostRating = 5
            If objBanding.WindowsUValue >= 1.7 And objBanding.WindowsUValue <= 2.5 Then objBanding.WindowsCostRating = 4
            If objBanding.WindowsUValue > 2.5 And objBanding.WindowsUValue <= 3.3 Then objBanding.WindowsCostRating = 3
            If objBanding.WindowsUValue > 3.3 And objBanding.WindowsUValue <= 4.4 Then objBanding.WindowsCostRating = 2
            If objBanding.WindowsUValue > 4.4 Then objBanding.WindowsCostRating = 1

            ' With no double, triple or secondary glazing found, including when every lookup
            ' failed, the wording is "Single glazed".
            If fDoubleAny Or fTripleAny Or fFullSecondary Then
                ' fMultiple is raised when any two of the three multiple-glazing kinds occur
                ' together.
                If fDoubleAny And (fTripleAny Or fFullSecondary) Then fMultiple = True
                If fTripleAny And (fDoubleAny Or fFullSecondary) Then fMultiple = True
                ' "multiple" wording in the Some, Partial and Mostly bands needs mixed kinds plus
                ' some single glazing. Otherwise the first set flag among double, triple and
                ' secondary picks the phrase.
                If fSingleAny And fMultiple Then fMainSecondary = True
                'secondary glazing counts as dbl
                dblEligibleWe1 = Percentage(dblOpeningWindowsGLQValue, dblOpeningWindowsArea)
                If dblEligibleWe1 <= 30.0# Then
                    If fMainSecondary Then
                        strField35 = "Some multiple glazing"
                    ElseIf fDoubleAny Then
                        strField35 = "Some double glazing"
                    ElseIf fTripleAny Then
                        strField35 = "Some triple glazing"
                    ElseIf fFullSecondary Then
                        strField35 = "Some secondary glazing"
                    End If
                ElseIf dblEligibleWe1 > 30.0# And dblEligibleWe1 <= 79.0# Then
                    If fMainSecondary Then
                        strField35 = "Partial multiple glazing"
                    ElseIf fDoubleAny Then
                        strField35 = "Partial double glazing"
                    ElseIf fTripleAny Then
                        strField35 = "Partial triple glazing"
                    ElseIf fFullSecondary Then
                        strField35 = "Partial secondary glazing"
                    End If
                ElseIf dblEligibleWe1 > 79.0# And dblEligibleWe1 <= 99.0# Then
                    If fMainSecondary Then
                        strField35 = "Mostly multiple glazing"
                    ElseIf fDoubleAny Then
                        strField35 = "Mostly double glazing"
                    ElseIf fTripleAny Then
                        strField35 = "Mostly triple glazing"
                    ElseIf fFullSecondary Then
                        strField35 = "Mostly secondary glazing"
                    End If
                ElseIf objBanding.WindowsUValue < 1.7 Then
                    strField35 = "High performance glazing"
                ElseIf fMultiple Then
                    strField35 = "Multiple glazing throughout"
                ElseIf fDoubleAny Then
                    strField35 = "Fully double glazed"
                ElseIf fTripleAny Then
                    strField35 = "Fully triple glazed"
                ElseIf fFullSecondary Then
                    strField35 = "Full secondary glazing"
                End If
            Else
                strField35 = "Single glazed"
            End If
            ' The English phrase is chosen first and then passed through TranslateText with the
            ' "Windows" context.
            strField35 = TranslateText(objData.WelshEPC, "Windows", strField35)
            objBanding.WindowsDescription = strField35
        Else
            ' No glazing area blanks the windows row.
            objBanding.WindowsUValue = 0.0#
            objBanding.WindowsCostRating = 0
            objBanding.WindowsElement = Nothing
            objBanding.WindowsDescription = Nothing
        End If
        objBanding.WindowsCO2Rating = objBanding.WindowsCostRating

        'main heating
        If objData.WelshEPC Then
            strField34 = "Prif ddull o wresogi"
        Else
            strField34 = "Main heating"
        End If
        objBanding.MHElement = strField34
        ' Individual systems derive factors from their own efficiency. Community systems sum a
        ' term per heat source.
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            If objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN Then
                'CHP
                dblMHPriceFactor = (objCalc.dblFuelPriceMH * (1.0# + (0.29 * (1.0# - objCalc._dblResponsiveness)))) / (objCalc.dblField206 * 0.01)
                dblMHPriceFactor = dblMHPriceFactor - (Math.Abs(objCalc._dblEspace) * objCalc.dblProducedPriceMC)
                dblMHEmissionFactor = (objCalc.dblField261Factor * (1.0# + (0.29 * (1.0# - objCalc._dblResponsiveness)))) / (objCalc.dblField206 * 0.01)
                dblMHEmissionFactor = dblMHEmissionFactor - (Math.Abs(objCalc._dblEspace) * objCalc.dblSavedEmissionsMC)
            Else
                'individual heating
                If IsMH_ElectricCPSU(objData.BoilerOptions) Then
                    dblMHPriceFactor = aSum(objCalc.aOnPeakFraction) / dblHeaderFontSize
                    dblMHEmissionFactor = 1.0# - dblMHPriceFactor
                    dblMHMainsGasFuelPrice = dblMHPriceFactor * objCalc.dblFuelPriceOnPeak + dblMHEmissionFactor * objCalc.dblFuelPriceOffPeak
                Else
                    dblMHMainsGasFuelPrice = objCalc.dblFuelPriceMH
                End If
                ' The price is divided by the boiler efficiency as a fraction and then raised by
                ' the same responsiveness factor as the CHP case.
                dblMHPriceFactor = dblMHMainsGasFuelPrice / (objData.BoilerEfficiency * 0.01)
                dblMHPriceFactor = dblMHPriceFactor * (1.0# + (0.29 * (1.0# - objCalc._dblResponsiveness)))
                ' A heat pump with radiators has its factor divided by 0.7, which raises it and so
                ' lowers the rating the helper gives.
                If IsMH_HeatPump(objData.BoilerType) And IsMH_Emitter_Radiators(objData.EmitterType) Then
                    dblMHPriceFactor = dblMHPriceFactor / 0.7
                End If

                ' Emissions follow the same shape as price, using dblField261Factor in place of
                ' the fuel price.
                dblMHEmissionFactor = objCalc.dblField261Factor / (objData.BoilerEfficiency * 0.01)
                dblMHEmissionFactor = dblMHEmissionFactor * (1.0# + (0.29 * (1.0# - objCalc._dblResponsiveness)))
                If IsMH_HeatPump(objData.BoilerType) And IsMH_Emitter_Radiators(objData.EmitterType) Then
                    dblMHEmissionFactor = dblMHEmissionFactor / 0.7
                End If
            End If
        Else
            ' Each community source adds fraction × its price × MainsDistributionLossFactor. The
            ' emission terms are also divided by that source's efficiency; the price terms are
            ' not.
            dblSystemPriceFactor1 = objData.CommunityHeatingFraction1 * objCalc.dblFuelPriceMH_CHP
            dblSystemPriceFactor1 = dblSystemPriceFactor1 * objData.MainsDistributionLossFactor
            ' For a CHP first source, emissions are (fraction × dblField363Factor − electrical
            ' efficiency × fraction × dblField364Factor) / heat efficiency, with no distribution
            ' loss factor. Fraction 1, factors 0.2 and 0.5, 30% electrical and 50% heat efficiency
            ' give (0.2 − 0.15) / 0.5 = 0.1.
            If objData.CommunityHeatingSource1 = HeatSource_CHP Then
                dbl362 = objData.CommunityHeatingFraction1 * objCalc.dblField363Factor
                dbl363 = objData.CHPElectricalEfficiency1 * 0.01
                dbl364 = objData.CommunityHeatingFraction1 * objCalc.dblField364Factor
                dbl365 = dbl362 - (dbl363 * dbl364)
                dblSystemEmissionFactor1 = dbl365 / (objData.CommunityHeatingEfficiency1 * 0.01)
            Else
                dblSystemEmissionFactor1 = objData.CommunityHeatingFraction1 * objCalc.dblField366Factor
                dblSystemEmissionFactor1 = dblSystemEmissionFactor1 * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor1 = dblSystemEmissionFactor1 / (objData.CommunityHeatingEfficiency1 * 0.01)
            End If
            ' Sources marked "None" (in any case) are skipped and keep their zero terms.
            If objData.CommunityHeatingSource2 <> "None" Then
                dblSystemPriceFactor2 = objData.CommunityHeatingFraction2 * objCalc.dblFuelPriceMH_C2
                dblSystemPriceFactor2 = dblSystemPriceFactor2 * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor2 = objData.CommunityHeatingFraction2 * objCalc.dblField368Factor
                dblSystemEmissionFactor2 = dblSystemEmissionFactor2 * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor2 = dblSystemEmissionFactor2 / (objData.CommunityHeatingEfficiency2 * 0.01)
            End If
            If objData.CommunityHeatingSource3 <> "None" Then
                dblSystemPriceFactor2Summer = objData.CommunityHeatingFraction3 * objCalc.dblFuelPriceMH_C3
                dblSystemPriceFactor2Summer = dblSystemPriceFactor2Summer * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor2Summer = objData.CommunityHeatingFraction3 * objCalc.dblField369Factor
                dblSystemEmissionFactor2Summer = dblSystemEmissionFactor2Summer * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor2Summer = dblSystemEmissionFactor2Summer / (objData.CommunityHeatingEfficiency3 * 0.01)
            End If
            If objData.CommunityHeatingSource4 <> "None" Then
                dblPortion1Price = objData.CommunityHeatingFraction4 * objCalc.dblFuelPriceMH_C4
                dblPortion1Price = dblPortion1Price * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor4 = objData.CommunityHeatingFraction4 * objCalc.dblField370Factor
                dblSystemEmissionFactor4 = dblSystemEmissionFactor4 * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor4 = dblSystemEmissionFactor4 / (objData.CommunityHeatingEfficiency4 * 0.01)
            End If
            If objData.CommunityHeatingSource5 <> "None" Then
                dblPortion2Price = objData.CommunityHeatingFraction5 * objCalc.dblFuelPriceMH_C5
                dblPortion2Price = dblPortion2Price * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor5 = objData.CommunityHeatingFraction5 * objCalc.dblField371Factor
                dblSystemEmissionFactor5 = dblSystemEmissionFactor5 * objData.MainsDistributionLossFactor
                dblSystemEmissionFactor5 = dblSystemEmissionFactor5 / (objData.CommunityHeatingEfficiency5 * 0.01)
            End If

            ' Main heating factors are the sums over all five sources.
            dblMHPriceFactor = dblSystemPriceFactor1 + dblSystemPriceFactor2 + dblSystemPriceFactor2Summer + dblPortion1Price + dblPortion2Price
            dblMHEmissionFactor = dblSystemEmissionFactor1 + dblSystemEmissionFactor2 + dblSystemEmissionFactor2Summer + dblSystemEmissionFactor4 + dblSystemEmissionFactor5

            ' Copies are kept because dblMHPriceFactor and dblMHEmissionFactor are overwritten by
            ' main heating 2 and by the hot-water paths, while community hot water reuses these
            ' totals.
            dblSystemPriceFactor = dblMHPriceFactor
            dblSystemEmissionFactor = dblMHEmissionFactor
        End If

        ' The computed factors are passed with objBanding's main heating description and rating
        ' properties. The switched and assumed flags reach only this first-system call.
        CalculateEnergyBanding_MH(objData.WelshEPC, _
                                  objData.PrimaryHeatingType, _
                                  objData.PrimaryHeatingFuel, _
                                  objData.BoilerSelect, _
                                  objData.BoilerType, _
                                  objData.BoilerOptions, _
                                  objData.PrimaryHeatingGroup, _
                                  objData.EmitterType, _
                                  objCalc._strHeatSource, _
                                  dblMHPriceFactor, _
                                  dblMHEmissionFactor, _
                                  objBanding.MHDescription, _
                                  objBanding.MHCostRating, _
                                  objBanding.MHCO2Rating, _
                                  fMainHeatingSwitched, _
                                  fMainHeatingAssumed)

        'main heating 2
        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) And Not objData.BoilerDHWOnly2 Then
            'element is same as above
            objBanding.MHElement2 = strField34
            ' The second system always uses dblFuelPriceMH2 and dblField262Factor with its own
            ' efficiency and responsiveness. It has no CPSU or cogeneration case. The call below
            ' passes Nothing for the heat source and False for both flags.
            dblMHMainsGasFuelPrice = objCalc.dblFuelPriceMH2
            dblMHPriceFactor = dblMHMainsGasFuelPrice / (objData.BoilerEfficiency2 * 0.01)
            dblMHPriceFactor = dblMHPriceFactor * (1.0# + (0.29 * (1.0# - objCalc._dblResponsiveness2)))
            If IsMH_HeatPump(objData.BoilerType2) And IsMH_Emitter_Radiators(objData.EmitterType2) Then
                dblMHPriceFactor = dblMHPriceFactor / 0.7
            End If
            dblMHEmissionFactor = objCalc.dblField262Factor / (objData.BoilerEfficiency2 * 0.01)
            dblMHEmissionFactor = dblMHEmissionFactor * (1.0# + (0.29 * (1.0# - objCalc._dblResponsiveness2)))
            If IsMH_HeatPump(objData.BoilerType2) And IsMH_Emitter_Radiators(objData.EmitterType2) Then
                dblMHEmissionFactor = dblMHEmissionFactor / 0.7
            End If
            CalculateEnergyBanding_MH(objData.WelshEPC, _
                                      objData.PrimaryHeatingType, _
                                      objData.PrimaryHeatingFuel2, _
                                      objData.BoilerSelect2, _
                                      objData.BoilerType2, _
                                      objData.BoilerOptions2, _
                                      objData.PrimaryHeatingGroup2, _
                                      objData.EmitterType2, _
                                      Nothing, _
                                      dblMHPriceFactor, _
                                      dblMHEmissionFactor, _
                                      objBanding.MHDescription2, _
                                      objBanding.MHCostRating2, _
                                      objBanding.MHCO2Rating2, _
                                      False, _
                                      False)

        Else
            ' Without a second space-heating system, the second heating row is blanked.
            objBanding.MHElement2 = Nothing
            objBanding.MHDescription2 = Nothing
            objBanding.MHCostRating2 = 0
            objBanding.MHCO2Rating2 = 0
        End If

        'main heating controls
        If objData.WelshEPC Then
            strField34 = "Prif offer rheoli gwres"
        Else
            strField34 = "Main heating controls"
        End If
        objBanding.MHControlsElement = strField34
        ' The first controls call gets the community control type and the main-heating-assumed
        ' flag. The second gets Nothing and False.
        CalculateEnergyBanding_MHControls(objData.WelshEPC, _
                                          objData.PrimaryHeatingType, _
                                          objData.BoilerSelect, _
                                          objData.PrimaryHeatingGroup, _
                                          objData.EmitterType, _
                                          objData.CompensatorType, _
                                          objCalc._fCondensing, _
                                          objData.HeatingSystemControlType, _
                                          objData.CommunityHeatingControlType, _
                                          objData._ControlEfficiencyAdjustment, _
                                          objBanding.MHControlsDescription, _
                                          objBanding.MHControlsCostRating, _
                                          objBanding.MHControlsCO2Rating, _
                                          fMHControlsEligible1, _
                                          fMainHeatingAssumed)

        'main heating controls 2
        If IsMH_Individual(objData.PrimaryHeatingType) And IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems) Then
            'element is same as above
            objBanding.MHControlsElement2 = strField34
            ' Unlike the second main heating row, this test does not exclude a second system that
            ' only heats water. strField34 still holds the controls label at this point.
            CalculateEnergyBanding_MHControls(objData.WelshEPC, _
                                              objData.PrimaryHeatingType, _
                                              objData.BoilerSelect2, _
                                              objData.PrimaryHeatingGroup2, _
                                              objData.EmitterType2, _
                                              objData.CompensatorType2, _
                                              objCalc._fCondensing2, _
                                              objData.HeatingSystemControlType2, _
                                              Nothing, _
                                              objData._ControlEfficiencyAdjustment2, _
                                              objBanding.MHControlsDescription2, _
                                              objBanding.MHControlsCostRating2, _
                                              objBanding.MHControlsCO2Rating2, _
                                              fMHControlsEligible2, _
                                              False)
        Else
            objBanding.MHControlsElement2 = Nothing
            objBanding.MHControlsDescription2 = Nothing
            objBanding.MHControlsCostRating2 = 0
            objBanding.MHControlsCO2Rating2 = 0
        End If

        'secondary heating
        If objData.WelshEPC Then
            strField34 = "Gwres eilaidd"
        Else
            strField34 = "Secondary heating"
        End If
        ' With no secondary system, portable electric heaters are assumed only for individual main
        ' heating when dblField201 exceeds 0.1.
        If objData.SecondaryHeatingType = "None" Then
            If IsMH_Individual(objData.PrimaryHeatingType) And objCalc.dblField201 > 0.1 Then
                strField35 = "Portable electric heaters (assumed)"
            Else
                strField35 = "None"
            End If
        ElseIf objData.SecondaryHeatingSubType = "Portable electric htrs" Then
            If fSecondaryHeatingAssumed Then
                strField35 = "Portable electric heaters (assumed)"
            Else
                strField35 = "Portable electric heaters"
            End If
        ElseIf objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN And objCalc.dblField201 >= 0.1 Then
            strField35 = "Portable electric heaters"
        Else
            strField35 = "Room heaters"
            strField37 = CalculateEnergyBanding_MHFuel(objData.SecondaryHeatingType)
        End If
        ' Both parts are translated separately and joined with ", " only when a fuel is present.
        ' The secondary heating ratings are always 0.
        strField35 = TranslateText(objData.WelshEPC, "Main heating", strField35)
        strField37 = TranslateText(objData.WelshEPC, "Main heating fuel", strField37)
        objBanding.SHElement = strField34
        If Not strField37 = Nothing Then
            objBanding.SHDescription = strField35 & ", " & strField37
        Else
            objBanding.SHDescription = strField35
        End If
        objBanding.SHCostRating = 0
        objBanding.SHCO2Rating = 0

        'water heating 
        If objData.WelshEPC Then
            strField34 = "Dwr poeth"
        Else
            strField34 = "Hot water"
        End If

        ' The first matching case wins, so the assumed-immersion flag overrides everything. A
        ' supplementary immersion counts as coming from the main system, and a gas back boiler
        ' does so only when it is not the secondary variant.
        If fWaterHeatingAssumed Then
            strField35 = "No system present: electric immersion assumed"
        ElseIf IsWH_FromMainHeatingSystem(objData.HotWaterHeatingType) Or _
           IsWH_From2ndHeatingSystem(objData.HotWaterHeatingType) Or _
           IsWH_FromHeatPump(objData.HotWaterHeatingType) Or _
           IsWH_FromCirculator(objData.HotWaterHeatingType) Or _
           (IsWH_ElectricImmersion(objData.HotWaterHeatingType) And fSupplementaryImmersion) Or _
           (IsWH_FromGasBackBoiler(objData.HotWaterHeatingType) And Not IsWH_FromGasBackBoilerSecondary(objData.HotWaterHeatingType)) Then
            strField35 = "From main system"
        ElseIf IsWH_FromCommunityScheme(objData.HotWaterHeatingType) Then
            strField35 = "Community scheme"
        ElseIf IsWH_FromSecondaryHeating(objData.HotWaterHeatingType) Or IsWH_FromGasBackBoilerSecondary(objData.HotWaterHeatingType) Then
            strField35 = "From secondary system"
        ElseIf IsWH_ElectricImmersionOffPeak(objData.HotWaterHeatingType, objData.ElectricImmersionOffPeak) Then
            ' With a direct-acting electric boiler, the immersion is described as off-peak only
            ' when it has a separate cylinder. This holds even in the standard-immersion case
            ' below. Otherwise it is described as coming from the main system.
            If IsMH_DirectActingElectricBoiler(objData.BoilerOptions) Then
                If fElectricImmersionSeparateCylinder Then
                    strField35 = "Electric immersion, off-peak"
                Else
                    strField35 = "From main system"
                End If
            Else
                strField35 = "Electric immersion, off-peak"
            End If
        ElseIf IsWH_ElectricImmersion(objData.HotWaterHeatingType) Then
            If IsMH_DirectActingElectricBoiler(objData.BoilerOptions) Then
                If fElectricImmersionSeparateCylinder Then
                    strField35 = "Electric immersion, off-peak"
                Else
                    strField35 = "From main system"
                End If
            Else
                strField35 = "Electric immersion, standard tariff"
            End If
        ElseIf Contains(objData.HotWaterHeatingType, "Gas multi point") Then
            strField35 = "Gas multipoint"
        ElseIf Contains(objData.HotWaterHeatingType, "Gas single point") Then
            strField35 = "Gas instantaneous at point of use"
        ElseIf IsWH_ElectricInstantaneous(objData.HotWaterHeatingType) Then
            strField35 = "Electric instantaneous at point of use"
        ElseIf objData.HotWaterHeatingType = "Gas boiler/circulator" Or objData.HotWaterHeatingType = "LPG boiler/circulator" Or objData.HotWaterHeatingType = "Bottled LPG boiler/circulator" Then
            strField35 = "Gas boiler/circulator"
        ElseIf objData.HotWaterHeatingType = "Oil boiler/circulator" Then
            strField35 = "Oil boiler/circulator"
        ElseIf objData.HotWaterHeatingType = "Solid fuel boiler/circulator" Then
            strField35 = "Solid fuel boiler/circulator"
        ElseIf IsWH_RangeCookerGas(objData.HotWaterHeatingType) Then
            strField35 = "Gas range cooker"
        ElseIf IsWH_RangeCookerOil(objData.HotWaterHeatingType) Then
            strField35 = "Oil range cooker"
        ElseIf IsWH_RangeCookerSolidFuel(objData.HotWaterHeatingType) Then
            strField35 = "Solid fuel range cooker"
        ElseIf IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            strField35 = "Community scheme"
        End If

        ' The thermostat suffix is translated on its own and appended after the solar suffix. The
        ' result reads like "From main system, plus solar, no cylinder thermostat".
        If objCalc._fCylinderStatPossible And Not objData.CylinderStatPresent Then
            str406 = "no cylinder thermostat"
            str406 = TranslateText(objData.WelshEPC, "Water heating", str406)
        End If
        If objData.SolarHeatingPresent Then strField35 = strField35 & ", plus solar"
        strField35 = TranslateText(objData.WelshEPC, "Water heating", strField35)
        If Not str406 = Nothing Then
            strField35 = strField35 & ", " & str406
        End If

        If IsWH_CommunityHotWaterOnly(objData.HotWaterHeatingType) Then
            ' IIf evaluates both of its arguments and picks the DHW price when main heating is
            ' individual, otherwise the HWO price. The price term is fraction × price ×
            ' _MainsDistributionLossFactorHWO, without dividing by efficiency.
            If objData.DHWonlySource = HeatSource_CHP Then
                'CHP
                dblMHMainsGasFuelPrice = IIf(IsMH_Individual(objData.PrimaryHeatingType), objCalc.dblFuelPriceDHW_CHP, objCalc.dblFuelPriceHWO_CHP)
                dblMHPriceFactor = objData.DHWonlyFraction * dblMHMainsGasFuelPrice * objCalc._MainsDistributionLossFactorHWO
                ' This is the same CHP emission formula as community main heating, using the DHW
                ' factors and the DHW-only efficiencies.
                dbl362 = objData.DHWonlyFraction * objCalc.dblField365Factor_DHW
                dbl363 = objData.DHWonlyElectricalEfficiency * 0.01
                dbl364 = objData.DHWonlyFraction * objCalc.dblField366Factor_DHW
                dbl365 = dbl362 - (dbl363 * dbl364)
                dblMHEmissionFactor = dbl365 / (objData.DHWonlyHeatEfficiency * 0.01)
            Else
                'CT
                dblMHMainsGasFuelPrice = IIf(IsMH_Individual(objData.PrimaryHeatingType), objCalc.dblFuelPriceDHW_C2, objCalc.dblFuelPriceHWO_C2)
                dblMHPriceFactor = objData.DHWonlyFraction * dblMHMainsGasFuelPrice * objCalc._MainsDistributionLossFactorHWO
                dblMHEmissionFactor = objData.DHWonlyFraction * objCalc.dblField368Factor_DHW
                dblMHEmissionFactor = dblMHEmissionFactor * objCalc._MainsDistributionLossFactorHWO
                dblMHEmissionFactor = dblMHEmissionFactor / (objData.DHWonlyHeatEfficiency * 0.01)
            End If
            ' A second hot-water-only source takes the C2 price and dblField368 set when the first
            ' source is CHP. Otherwise it takes the C3 price and dblField369 set.
            If Not objData.DHWonlySource2 = "None" Then
                If objData.DHWonlySource = HeatSource_CHP Then
                    dblMHMainsGasFuelPrice2 = IIf(IsMH_Individual(objData.PrimaryHeatingType), objCalc.dblFuelPriceDHW_C2, objCalc.dblFuelPriceHWO_C2)
                    dblMHPriceFactor2 = objData.DHWonlyFraction2 * dblMHMainsGasFuelPrice2 * objCalc._MainsDistributionLossFactorHWO
                    dblMHEmissionFactor2 = objData.DHWonlyFraction2 * objCalc.dblField368Factor_DHW
                    dblMHEmissionFactor2 = dblMHEmissionFactor2 * objCalc._MainsDistributionLossFactorHWO
                    dblMHEmissionFactor2 = dblMHEmissionFactor2 / (objData.DHWonlyHeatEfficiency2 * 0.01)
                Else
                    dblMHMainsGasFuelPrice2 = IIf(IsMH_Individual(objData.PrimaryHeatingType), objCalc.dblFuelPriceDHW_C3, objCalc.dblFuelPriceHWO_C3)
                    dblMHPriceFactor2 = objData.DHWonlyFraction2 * dblMHMainsGasFuelPrice2 * objCalc._MainsDistributionLossFactorHWO
                    dblMHEmissionFactor2 = objData.DHWonlyFraction2 * objCalc.dblField369Factor_DHW
                    dblMHEmissionFactor2 = dblMHEmissionFactor2 * objCalc._MainsDistributionLossFactorHWO
                    dblMHEmissionFactor2 = dblMHEmissionFactor2 / (objData.DHWonlyHeatEfficiency2 * 0.01)
                End If
            Else
                dblMHPriceFactor2 = 0.0#
                dblMHEmissionFactor2 = 0.0#
            End If
            ' The hot-water factors are the sums of both sources. A missing second source
            ' contributes zero.
            dblHWPriceFactor = dblMHPriceFactor + dblMHPriceFactor2

            dblHWEmissionFactor = dblMHEmissionFactor + dblMHEmissionFactor2
        Else
            If IsMH_Community(objData.PrimaryHeatingType) Then
                If IsWH_ElectricImmersion(objData.HotWaterHeatingType) Or IsWH_Instantaneous(objData.HotWaterHeatingType) Then

                    'individual electric water
                    fEnergyDHWBanding = True
                    ' Individual electric or instantaneous water with community space heating
                    ' divides the DHW price and the electricity emission factor by dblField311 as
                    ' a percent.
                    dblHWPriceFactor = objCalc.dblFuelPriceDHW / (objCalc.dblField311 * 0.01)
                    dblHWEmissionFactor = objCalc.dblEmissionsElectricity / (objCalc.dblField311 * 0.01)
                Else
                    'CHP or CT
                    fEnergyDHWBanding = True
                    ' This reuses the factors summed in the community branch of main heating.
                    dblHWPriceFactor = dblSystemPriceFactor
                    ' These totals come only from the community branch of main heating. They stay
                    ' at zero if that branch did not run.
                    dblHWEmissionFactor = dblSystemEmissionFactor
                End If
            ElseIf (objData.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN And IsWH_FromMainHeating(objData.HotWaterHeatingType)) Or IsWH_FromCogen(objData.HotWaterHeatingType) Then
                'CHP
                If objData.SummerImmersionPresent Then
                    ' The mean of aField217 is taken over 8 entries when a summer immersion is
                    ' present, otherwise over dblHeaderFontSize. A sum of 600 over 8 gives 75, so
                    ' a price of 3.0 becomes 3.0 / 0.75 = 4.0 before the |_dblEwater| credit.
                    dblField217Ave = aSum(objCalc.aField217) / 8.0#
                Else
                    dblField217Ave = aSum(objCalc.aField217) / dblHeaderFontSize
                End If

                dblHWPriceFactor = objCalc.dblFuelPriceMH / (dblField217Ave * 0.01)
                dblHWPriceFactor = dblHWPriceFactor - (Math.Abs(objCalc._dblEwater) * objCalc.dblProducedPriceMC)
                dblHWEmissionFactor = objCalc.dblField261Factor / (dblField217Ave * 0.01)
                dblHWEmissionFactor = dblHWEmissionFactor - (Math.Abs(objCalc._dblEwater) * objCalc.dblSavedEmissionsMC)
            Else
                fEnergyDHWBanding = True
                'Other water
                If IsWH_FromElectricCPSU(objData.HotWaterHeatingType) Then
                    dblHWPriceFactor = aSum(objCalc.aOnPeakFraction) / dblHeaderFontSize
                    dblHWEmissionFactor = 1.0# - dblHWPriceFactor
                    dblHWMainsGasFuelPrice = (dblHWPriceFactor * objCalc.dblFuelPriceOnPeak) + (dblHWEmissionFactor * objCalc.dblFuelPriceOffPeak)
                Else
                    If objCalc._fOffPeak Then
                        dblHWMainsGasFuelPrice = objCalc.dblField243 * objCalc.dblFuelPriceOnPeak + objCalc.dblField244 * objCalc.dblFuelPriceOffPeak
                    Else
                        dblHWMainsGasFuelPrice = objCalc.dblFuelPriceDHW
                    End If
                End If

                'electric water
                If objData.SummerImmersionPresent Then
                    ' The two cases differ only in the divisor. Without interlock 5 points are
                    ' added, so a mean of 70 becomes 75 and the factor is price / 0.75.
                    dblField233March = aSum(objCalc.aField217) / 8.0#
                    If objCalc._fReductionNoInterlock Then
                        dblField233March = dblField233March + 5.0#
                    End If
                    dblHWPriceFactor = dblHWMainsGasFuelPrice / (dblField233March * 0.01)
                    dblHWEmissionFactor = objCalc.dblField264Factor / (dblField233March * 0.01)
                Else
                    dblField264March = aSum(objCalc.aField217) / dblHeaderFontSize
                    If objCalc._fReductionNoInterlock Then
                        dblField264March = dblField264March + 5.0#
                    End If
                    dblHWPriceFactor = dblHWMainsGasFuelPrice / (dblField264March * 0.01)
                    dblHWEmissionFactor = objCalc.dblField264Factor / (dblField264March * 0.01)
                End If
            End If
        End If

        ' The variable now holds the cost rating: up to 3.4 gives 5, 4.7 gives 4, 6.6 gives 3, 9.5
        ' gives 2, and anything else gives 1. NaN fails every comparison and lands in 1. A
        ' negative factor after a large credit gets 5. The 4.0 example rates 4.
        If dblHWPriceFactor <= 3.4 Then
            dblHWPriceFactor = 5
        ElseIf dblHWPriceFactor > 3.4 And dblHWPriceFactor <= 4.7 Then
            dblHWPriceFactor = 4
        ElseIf dblHWPriceFactor > 4.7 And dblHWPriceFactor <= 6.6 Then
            dblHWPriceFactor = 3
        ElseIf dblHWPriceFactor > 6.6 And dblHWPriceFactor <= 9.5 Then
            dblHWPriceFactor = 2
        Else
            dblHWPriceFactor = 1
        End If

        ' The emission factor becomes a rating in the same way: up to 0.2 gives 5, up to
        ' TARGET_WALL_UVALUE gives 4, up to 0.4 gives 3, up to 0.5 gives 2, and above that gives
        ' 1.
        If dblHWEmissionFactor <= 0.2 Then
            dblHWEmissionFactor = 5
        ElseIf dblHWEmissionFactor > 0.2 And dblHWEmissionFactor <= TARGET_WALL_UVALUE Then
            dblHWEmissionFactor = 4
        ElseIf dblHWEmissionFactor > TARGET_WALL_UVALUE And dblHWEmissionFactor <= 0.4 Then
            dblHWEmissionFactor = 3
        ElseIf dblHWEmissionFactor > 0.4 And dblHWEmissionFactor <= 0.5 Then
            dblHWEmissionFactor = 2
        Else
            dblHWEmissionFactor = 1
        End If

        ' The adjustments run in order and stay within 1 to 5. A rating of 2 with no thermostat
        ' drops to 1, solar lifts it to 2, and an uninsulated cylinder with unknown loss brings it
        ' back to 1.
        If fEnergyDHWBanding Then
            If objCalc._fCylinderStatPossible And Not objData.CylinderStatPresent Then
                If dblHWPriceFactor > 1.0# Then dblHWPriceFactor = dblHWPriceFactor - 1
                If dblHWEmissionFactor > 1.0# Then dblHWEmissionFactor = dblHWEmissionFactor - 1
            End If
            If objData.SolarHeatingPresent Then
                If dblHWPriceFactor < 5 Then dblHWPriceFactor = dblHWPriceFactor + 1
                If dblHWEmissionFactor < 5 Then dblHWEmissionFactor = dblHWEmissionFactor + 1
            End If
            If Not objData.HotWaterStorageLossKnown And objData.HotWaterInsulationThickness = "None" Then
                If dblHWPriceFactor > 1.0# Then dblHWPriceFactor = dblHWPriceFactor - 1
                If dblHWEmissionFactor > 1.0# Then dblHWEmissionFactor = dblHWEmissionFactor - 1
            End If
        End If
        ' The label still holds the hot-water text, because no later section reassigns strField34
        ' before this point.
        objBanding.HWElement = strField34
        objBanding.HWDescription = strField35
        objBanding.HWCostRating = dblHWPriceFactor
        objBanding.HWCO2Rating = dblHWEmissionFactor

        'lighting
        If objData.WelshEPC Then
            strField34 = "Goleuo"
        Else
            strField34 = "Lighting"
        End If
        objBanding.LightingElement = strField34
        dblPC = objData.PercentLowEnergyLights
        ' The description distinguishes 0, 1 to 99 and above 99. The percentage is concatenated
        ' using its default string form.
        If dblPC = 0.0# Then
            objBanding.LightingDescription = IIf(objData.WelshEPC, "Dim goleuadau ynni-isel", "No low energy lighting")
        ElseIf dblPC > 0.0# And dblPC <= 99.0# Then
            If objData.WelshEPC Then
                objBanding.LightingDescription = "Goleuadau ynni-isel mewn " & objData.PercentLowEnergyLights & "% o'r mannau gosod"
            Else
                objBanding.LightingDescription = "Low energy lighting in " & objData.PercentLowEnergyLights & "% of fixed outlets"
            End If
        Else
            objBanding.LightingDescription = IIf(objData.WelshEPC, "Goleuadau ynni-isel ym mhob un o'r mannau gosod", "Low energy lighting in all fixed outlets")
        End If
        ' Above 69 gives 5, 45 to 69 gives 4, 25 to under 45 gives 3, and 10 to under 25 gives 2.
        ' Below 10 gives 1, so 0% and 5% rate the same. A value of 50 rates 4.
        If dblPC > 69.0# Then objBanding.LightingCostRating = 5
        If dblPC >= 45.0# And dblPC <= 69.0# Then objBanding.LightingCostRating = 4
        If dblPC >= 25.0# And dblPC < 45.0# Then objBanding.LightingCostRating = 3
        If dblPC >= 10.0# And dblPC < 25.0# Then objBanding.LightingCostRating = 2
        If dblPC < 10.0# Then objBanding.LightingCostRating = 1
        objBanding.LightingCO2Rating = objBanding.LightingCostRating

        'air tightness
        If objData.WelshEPC Then
            strField34 = "Aerglosrwydd"
        Else
            strField34 = "Air tightness"
        End If
        objBanding.ATElement = strField34
        ' Assumed, small-dwelling and untested cases show "(not tested)" and get rating 0.
        If objData.PressureTestType = PRESSURE_TEST_ASSUMED Or objData.PressureTestType = PRESSURE_TEST_SMALL Or objData.PressureTestType = PRESSURE_TEST_NONE Then
            objBanding.ATDescription = IIf(objData.WelshEPC, "(heb ei brofi)", "(not tested)")
            objBanding.ATCostRating = 0
        Else
            If objData.PressureTestType = PRESSURE_TEST_PREDICTED Or objData.PressureTestType = PRESSURE_TEST_COMPLETED Then
                str426 = IIf(objData.WelshEPC, " (wedi'i brofi)", " (as tested)")
            ElseIf objData.PressureTestType = PRESSURE_TEST_AVERAGE Then
                str426 = IIf(objData.WelshEPC, " (cyfartaledd wedi'i asesu)", " (assessed average)")
            Else
                str426 = IIf(objData.WelshEPC, " (rhagdybiaeth)", " (assumed)")
            End If
            ' An assessed-average test shows the calculated dblField17 rather than the entered
            ' test value.
            If objData.PressureTestType = PRESSURE_TEST_AVERAGE Then
                dblAT1 = objCalc.dblField17
            Else
                dblAT1 = objData.PressureTestValue
            End If
            ' Values below 1 keep two digits in the RoundUp call, and larger values keep one.
            If dblAT1 < 1.0# Then
                dblAT1 = RoundUp(dblAT1, 2)
            Else
                dblAT1 = RoundUp(dblAT1, 1)
            End If
            ' Str always uses a period and leaves a leading space for non-negative numbers. A
            ' whole number such as 5 gets ".0" added, giving " 5.0".
            str19 = Str(dblAT1)
            If Not Contains(str19, ".") Then
                str19 = str19 & ".0"
            End If
            objBanding.ATDescription = IIf(objData.WelshEPC, "Athreiddedd aer ", "Air permeability ") & str19 & " m³/h.m²" & str426
            ' The bands use the rounded value shown in the description: under 3 gives 5, under 7
            ' gives 4, under 13 gives 3, under 20 gives 2, and 20 or more gives 1.
            If dblAT1 < 3.0# Then objBanding.ATCostRating = 5
            If dblAT1 >= 3.0# And dblAT1 < 7.0# Then objBanding.ATCostRating = 4
            If dblAT1 >= 7.0# And dblAT1 < 13.0# Then objBanding.ATCostRating = 3
            If dblAT1 >= 13.0# And dblAT1 < 20.0# Then objBanding.ATCostRating = 2
            If dblAT1 >= 20.0# Then objBanding.ATCostRating = 1
        End If
        objBanding.ATCO2Rating = objBanding.ATCostRating
        ' Closes the connection opened before the window lookups.
        sqlCloseConnection()
    End Sub

#End Region

End Class
