Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' CO2 emissions, environmental impact rating and primary energy
    ''' </summary>
    Private Function CalculateSAP_CO2(ByRef Energy As SAP2005Data, ByRef Calculations As PhaseOutputs, ByRef CO2 As CO2Record) As Boolean
        ' Branches on the primary heating type: community CHP-style schemes with a second fuel,
        ' then local boiler or community boilers. Each branch fills the numbered worksheet fields
        ' on Calculations, derives emissions, rating and primary energy, and copies them onto
        ' Energy. blnOk is never set to False, so the result is always True.
        Dim blnOk As Boolean = True
        ' Holds the unclamped environmental impact value for whichever branch runs. Both branches
        ' fill it from Del_Rcup with the same two-part formula before it is clamped, rounded and
        ' banded.
        Dim dblNewEI As Double
        ' Emissions divided by dblField5 plus 45. This one figure chooses between the linear and
        ' the log formula. For example, 2360 / (75 + 45) = 19.67, which is below 28.3, so the
        ' linear form gives 100 - 1.34 * 19.67 = 73.64 and a rating of 74.
        Dim Del_Rcup As Double

        'the CO2Costdata is only calculated, if CHP is present (optional) or for +DERrating calculations
        If (IsCHP(Energy.PrimaryHeatingType) And Energy.PrimaryHeatingFuel2 <> "None") Then
            'field 101-107
            Calculations.dblField101 = 0 : Calculations.dblField102 = 0 : Calculations.dblField103 = 0 : Calculations.dblField104 = 0 : Calculations.dblField105 = 0
            ' The plain 101 to 107 totals and 107Adjusted read as zero on this path. Only the
            ' CHP-suffixed working values and fields 108 onward carry results here.
            Calculations.dblField106 = 0 : Calculations.dblField107 = 0 : Calculations.dblField107Adjusted = 0
            ' Waste heat and geothermal skip the CHP derivation. The 101 to 106 working values are
            ' zeroed and 107CHP takes the CHP fuel factors directly, so no division by an
            ' electrical efficiency happens on this path.
            If Energy.PrimaryHeatingType = "Community scheme - waste heat" Or Energy.PrimaryHeatingType = "Community scheme - geothermal" Then
                ' The Energy and Factor parts are zeroed together with the CHP columns. After this
                ' block, 107CHP and its primary-energy twin are the only nonzero values in 101 to
                ' 107, and fields 110 and 113 read them later.
                Calculations.dblField101Energy = 0 : Calculations.dblField101Factor = 0 : Calculations.dblField101CHP = 0
                Calculations.dblField102Energy = 0 : Calculations.dblField102Factor = 0 : Calculations.dblField102CHP = 0
                Calculations.dblField103Energy = 0 : Calculations.dblField103Factor = 0 : Calculations.dblField103CHP = 0
                Calculations.dblField103CHPPrimaryEnergy = 0
                Calculations.dblField104Energy = 0 : Calculations.dblField104Factor = 0 : Calculations.dblField104CHP = 0
                Calculations.dblField104CHPPrimaryEnergy = 0
                Calculations.dblField105CHP = 0 : Calculations.dblField105CHPPrimaryEnergy = 0
                Calculations.dblField106CHP = 0
                Calculations.dblField107CHP = CO2.dblEmissionsCHPfuel 'this is all we need for CO2Cost. set (valid) default values here, so that no calculation occurs
                ' This primary-energy twin feeds fields 110 and 113 for waste heat and geothermal,
                ' just as 107CHP does for emissions.
                Calculations.dblField107CHPPrimaryEnergy = CO2.dblPrimaryEnergyCHPfuel

            Else
                ' The Energy and Factor parts of 101 to 104 are cleared because the CHP columns
                ' take their place on this path. Efficiencies come from the dwelling record as
                ' percentages, and fuel and electricity factors come from the CO2 record.
                Calculations.dblField101Energy = 0 : Calculations.dblField101Factor = 0 : Calculations.dblField101CHP = Energy.CHPElectricalEfficiency
                Calculations.dblField102Energy = 0 : Calculations.dblField102Factor = 0 : Calculations.dblField102CHP = Energy.CHPHeatEfficiency
                Calculations.dblField103Energy = 0 : Calculations.dblField103Factor = 0 : Calculations.dblField103CHP = CO2.dblEmissionsCHPfuel
                ' The primary-energy chain runs beside the emissions chain. It starts from the CHP
                ' fuel's primary-energy factor and ends in 107CHPPrimaryEnergy.
                Calculations.dblField103CHPPrimaryEnergy = CO2.dblPrimaryEnergyCHPfuel
                Calculations.dblField104Energy = 0 : Calculations.dblField104Factor = 0 : Calculations.dblField104CHP = CO2.dblEmissionsCHPelectricity
                ' The primary-energy credit for generated electricity uses the general electricity
                ' factor. The emissions credit on the line above uses the CHP electricity factor.
                Calculations.dblField104CHPPrimaryEnergy = CO2.dblPrimaryEnergyElectricity
                ' CHP factor derivation. Field 105 is fuel emissions per unit of electricity, 106
                ' is the ratio of heat to electrical efficiency, and 107 spreads 105 less the 104
                ' factor over the heat. With a fuel factor of 0.194, electrical efficiency 30,
                ' heat efficiency 50 and an electricity factor of 0.422: 105 = 0.6467, 106 =
                ' 1.667, 107 = (0.6467 - 0.422) / 1.667 = 0.1348. A zero input gives 0 instead of
                ' a division by zero, and 107 turns negative whenever 104 exceeds 105.
                If Calculations.dblField103CHP <> 0 And Calculations.dblField101CHP <> 0 Then
                    ' Multiplying by 100 divides by the electrical efficiency as a fraction: 103 /
                    ' (101 / 100). The result is fuel emissions per unit of electricity produced.
                    Calculations.dblField105CHP = Calculations.dblField103CHP / Calculations.dblField101CHP * 100.0#
                    ' Same percentage scaling, applied to the fuel's primary-energy factor.
                    ' 105CHPPrimaryEnergy is zero whenever 105CHP is.
                    Calculations.dblField105CHPPrimaryEnergy = Calculations.dblField103CHPPrimaryEnergy / Calculations.dblField101CHP * 100.0#
                Else
                    Calculations.dblField105CHP = 0
                    Calculations.dblField105CHPPrimaryEnergy = 0
                End If
                If Calculations.dblField102CHP <> 0 And Calculations.dblField101CHP <> 0 Then
                    ' A plain ratio with no percentage scaling, because both efficiencies are
                    ' percentages. For example, 50 / 30 = 1.667 units of heat for each unit of
                    ' electricity.
                    Calculations.dblField106CHP = Calculations.dblField102CHP / Calculations.dblField101CHP
                Else
                    Calculations.dblField106CHP = 0
                End If
                ' Both 107 results depend on the emissions difference. If 105CHP equals 104CHP
                ' exactly, 107CHPPrimaryEnergy is set to 0 as well, whatever the primary-energy
                ' difference is.
                If (Calculations.dblField105CHP - Calculations.dblField104CHP) <> 0 And Calculations.dblField106CHP <> 0 Then
                    Calculations.dblField107CHP = (Calculations.dblField105CHP - Calculations.dblField104CHP) / Calculations.dblField106CHP
                    Calculations.dblField107CHPPrimaryEnergy = (Calculations.dblField105CHPPrimaryEnergy - Calculations.dblField104CHPPrimaryEnergy) / Calculations.dblField106CHP
                Else
                    Calculations.dblField107CHP = 0
                    Calculations.dblField107CHPPrimaryEnergy = 0
                End If
            End If
            'field 108
            Calculations.dblField108Energy = Calculations.dblCommunityField87a
            ' For "Community scheme - CHP", field 108 uses the derived CHP factor and field 110
            ' uses the water factor. For the other types the pairing is swapped, and fields 110
            ' and 113 carry the fuel factor placed in 107CHP above.
            If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                Calculations.dblField108Factor = Calculations.dblField107CHP
            Else
                Calculations.dblField108Factor = CO2.dblEmissionsCHPwater
            End If
            ' For example, 87a = 4000 at a derived factor of 0.1348 gives 539.2 for field 108.
            Calculations.dblField108 = Calculations.dblField108Energy * Calculations.dblField108Factor
            ' Option Compare Text is on for this file, so comparisons against literals such as
            ' "Community scheme - CHP" ignore letter case.
            If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                Calculations.dblField108PrimaryFactor = Calculations.dblField107CHPPrimaryEnergy
            Else
                Calculations.dblField108PrimaryFactor = CO2.dblPrimaryEnergyCHPwater
            End If
            ' This primary-energy product enters the field 115 sum in the same way as the
            ' emissions product.
            Calculations.dblField108PrimaryEnergy = Calculations.dblField108Energy * Calculations.dblField108PrimaryFactor
            'field 109 
            If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                ' Here field 109 holds a percentage efficiency and acts as the divisor for fields
                ' 110 and 113. On the local-boiler path the same field instead holds lighting
                ' emissions.
                Calculations.dblField109 = CO2.dblEfficiency
            Else
                Calculations.dblField109 = Energy.CHPHeatEfficiency
            End If
            'field 110
            Dim field110denominator As Double = Calculations.dblCommunityField87b * 100.0#
            ' Testing the scaled value is the same as testing dblCommunityField87b for zero. The
            ' division by field 109 runs only when 87b is nonzero.
            If field110denominator <> 0 Then
                ' dblField109 is a percentage efficiency, so the energy is 87b * 100 / efficiency;
                ' 3000 at 80 gives 3750. Every part of field 110 is zero when 87b is zero.
                Calculations.dblField110Energy = field110denominator / Calculations.dblField109
                If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                    ' For waste heat and geothermal, 107CHP was set to the CHP fuel factor, so the
                    ' other-type branch applies that fuel factor to this energy.
                    Calculations.dblField110Factor = CO2.dblEmissionsCHPwater
                Else
                    Calculations.dblField110Factor = Calculations.dblField107CHP
                End If
                ' Continuing the example, 3750 at a factor of 0.194 gives 727.5.
                Calculations.dblField110 = Calculations.dblField110Energy * Calculations.dblField110Factor
                If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                    Calculations.dblField110PrimaryFactor = CO2.dblPrimaryEnergyCHPwater
                Else
                    Calculations.dblField110PrimaryFactor = Calculations.dblField107CHPPrimaryEnergy
                End If
                Calculations.dblField110PrimaryEnergy = Calculations.dblField110Energy * Calculations.dblField110PrimaryFactor
            Else
                ' All five parts are zeroed so that the field 115 sums and the primary-energy sum
                ' see nothing from this line.
                Calculations.dblField110Energy = 0
                Calculations.dblField110Factor = 0
                Calculations.dblField110 = 0
                Calculations.dblField110PrimaryFactor = 0
                Calculations.dblField110PrimaryEnergy = 0
            End If
            'field 111
            If IsElectricImmersion(Energy.HotWaterHeatingType) Then
                ' Electric immersion heating takes dblField51 as delivered electricity at the CHP
                ' electricity factors, with no efficiency division. Otherwise field 111 adds
                ' nothing.
                Calculations.dblField111Energy = Calculations.dblField51
                Calculations.dblField111Factor = CO2.dblEmissionsCHPelectricity
                Calculations.dblField111 = Calculations.dblField51 * CO2.dblEmissionsCHPelectricity
                Calculations.dblField111PrimaryFactor = CO2.dblPrimaryEnergyCHPelectricity
                Calculations.dblField111PrimaryEnergy = Calculations.dblField51 * CO2.dblPrimaryEnergyCHPelectricity
            Else
                Calculations.dblField111Energy = 0
                Calculations.dblField111Factor = 0
                Calculations.dblField111 = 0
                Calculations.dblField111PrimaryFactor = 0
                Calculations.dblField111PrimaryEnergy = 0
            End If
            'field 112
            Calculations.dblField112Energy = Calculations.dblCommunityField86
            ' Field 112 applies the same pairing as field 108 to dblCommunityField86: the derived
            ' CHP factor for "Community scheme - CHP", and the water factor for the other types.
            If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                Calculations.dblField112Factor = Calculations.dblField107CHP
            Else
                Calculations.dblField112Factor = CO2.dblEmissionsCHPwater
            End If
            ' For example, 86 = 6000 at 0.1348 gives 808.8.
            Calculations.dblField112 = Calculations.dblCommunityField86 * Calculations.dblField112Factor
            If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                Calculations.dblField112PrimaryFactor = Calculations.dblField107CHPPrimaryEnergy
            Else
                Calculations.dblField112PrimaryFactor = CO2.dblPrimaryEnergyCHPwater
            End If
            Calculations.dblField112PrimaryEnergy = Calculations.dblCommunityField86 * Calculations.dblField112PrimaryFactor
            'field 113
            If Calculations.dblCommunityField87 <> 0 Then
                ' Converts through the percentage efficiency in field 109, like field 110. For
                ' example, 2000 * 100 / 80 = 2500.
                Calculations.dblField113Energy = Calculations.dblCommunityField87 * 100.0# / Calculations.dblField109
                If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                    ' Only "Community scheme - CHP" uses the boiler factors here. The other types
                    ' reuse the factor placed in 107CHP.
                    Calculations.dblField113Factor = CO2.dblEmissionsCHPboiler
                Else
                    Calculations.dblField113Factor = Calculations.dblField107CHP
                End If
                Calculations.dblField113 = Calculations.dblField113Energy * Calculations.dblField113Factor
                If Energy.PrimaryHeatingType = "Community scheme - CHP" Then
                    Calculations.dblField113PrimaryFactor = CO2.dblPrimaryEnergyCHPboiler
                Else
                    Calculations.dblField113PrimaryFactor = Calculations.dblField107CHPPrimaryEnergy
                End If
                Calculations.dblField113PrimaryEnergy = Calculations.dblField113Energy * Calculations.dblField113PrimaryFactor
            Else
                ' A zero dblCommunityField87 leaves field 113 empty, so no efficiency division is
                ' made.
                Calculations.dblField113Energy = 0
                Calculations.dblField113Factor = 0
                Calculations.dblField113 = 0
                Calculations.dblField113PrimaryFactor = 0
                Calculations.dblField113PrimaryEnergy = 0
            End If
            'field 114
            Calculations.dblField114Energy = Calculations.dblCommunityField88
            ' Field 114 uses the general electricity factors. Fields 111, 117 and 118 use the CHP
            ' electricity factors instead.
            Calculations.dblField114Factor = CO2.dblEmissionsElectricity
            Calculations.dblField114 = Calculations.dblCommunityField88 * CO2.dblEmissionsElectricity
            Calculations.dblField114PrimaryFactor = CO2.dblPrimaryEnergyElectricity
            Calculations.dblField114PrimaryEnergy = Calculations.dblCommunityField88 * CO2.dblPrimaryEnergyElectricity
            'field 115
            Calculations.dblField115 = Calculations.dblField108 + Calculations.dblField110 + Calculations.dblField111 + Calculations.dblField112 + Calculations.dblField113 + Calculations.dblField114
            ' The total used for field 119 never drops below zero. The stored dblField115 stays
            ' negative only when the second fuel is Biomass or Biogas (landfill); for every other
            ' fuel it is also set to 0.
            Dim field115nonnegative As Double = Calculations.dblField115
            If Calculations.dblField115 < 0 Then
                ' Only the local copy used for field 119 is forced to zero here. The stored field
                ' is changed on the next line, depending on the fuel.
                field115nonnegative = 0
                ' These fuel names are compared case-insensitively under Option Compare Text.
                If Energy.PrimaryHeatingFuel2 <> "Biomass" And Energy.PrimaryHeatingFuel2 <> "Biogas (landfill)" Then Calculations.dblField115 = 0
            End If
            ' Unlike the emissions total, this primary energy sum is not clamped at zero.
            Calculations.dblField115PrimaryEnergy = Calculations.dblField108PrimaryEnergy + Calculations.dblField110PrimaryEnergy + Calculations.dblField111PrimaryEnergy + Calculations.dblField112PrimaryEnergy + Calculations.dblField113PrimaryEnergy + Calculations.dblField114PrimaryEnergy
            'field 116
            Calculations.dblField116Energy = CO2.dblLightingEnergy
            ' Lighting energy comes from the CO2 record at the general electricity factor. It is
            ' added directly into field 119.
            Calculations.dblField116Factor = CO2.dblEmissionsElectricity
            Calculations.dblField116 = CO2.dblLightingEnergy * CO2.dblEmissionsElectricity
            Calculations.dblField116PrimaryFactor = CO2.dblPrimaryEnergyElectricity
            Calculations.dblField116PrimaryEnergy = CO2.dblLightingEnergy * CO2.dblPrimaryEnergyElectricity
            'field 117
            Calculations.dblField117Energy = Calculations.dblCommunityField95
            ' Fields 117 and 118 use the CHP electricity emission and primary-energy factors, the
            ' same pair used for the immersion term in field 111.
            Calculations.dblField117Factor = CO2.dblEmissionsCHPelectricity
            Calculations.dblField117 = Calculations.dblCommunityField95 * CO2.dblEmissionsCHPelectricity
            Calculations.dblField117PrimaryFactor = CO2.dblPrimaryEnergyCHPelectricity
            Calculations.dblField117PrimaryEnergy = Calculations.dblCommunityField95 * CO2.dblPrimaryEnergyCHPelectricity
            'field 118
            Calculations.dblField118Energy = Calculations.dblCommunityField96
            Calculations.dblField118Factor = CO2.dblEmissionsCHPelectricity
            Calculations.dblField118 = Calculations.dblCommunityField96 * CO2.dblEmissionsCHPelectricity
            Calculations.dblField118PrimaryFactor = CO2.dblPrimaryEnergyCHPelectricity
            Calculations.dblField118PrimaryEnergy = Calculations.dblCommunityField96 * CO2.dblPrimaryEnergyCHPelectricity
            'field 119
            Calculations.dblField119 = field115nonnegative + Calculations.dblField116 - Calculations.dblField110PV - Calculations.dblField110MWT - Calculations.dblField110HE - Calculations.dblField110NT + Calculations.dblField111NT
            ' Divides by 1000 and keeps one decimal, so 2360 becomes 2.4. The unrounded total
            ' remains in dblField119.
            Calculations.CO2Emissions = Math.Round((Calculations.dblField119) / 1000.0#, 1)
            'field 120 
            Calculations.dblField120 = Calculations.dblField119 / Calculations.dblField5
            ' DERValue keeps full precision, and DERrating is the same value rounded to two
            ' decimals.
            Calculations.DERValue = Calculations.dblField120
            ' Continuing the example, 2360 / 75 = 31.4667 gives a DERrating of 31.47.
            Calculations.DERrating = Math.Round(Calculations.DERValue, 2)

            'EIValue
            Del_Rcup = Calculations.dblField119 / (Calculations.dblField5 + 45)
            ' Both formulas give about 62.08 at 28.3, so the rating has no step where the formula
            ' switches. Above that point the log form falls more slowly: at 100 it gives 200 - 95
            ' * 2 = 10.
            If Del_Rcup >= 28.3 Then
                ' For example, Del_Rcup = 40: log10(40) = 1.602, and 200 - 95 * 1.602 = 47.8,
                ' which rounds to a rating of 48.
                dblNewEI = 200 - (95 * Math.Log10(Del_Rcup))
            Else
                ' Linear form for low emissions. It falls from 100 at zero to about 62.08 at 28.3,
                ' and it rises above 100 when Del_Rcup is negative.
                dblNewEI = 100 - (1.34 * Del_Rcup)
            End If
            ' EIValue keeps the raw result with no floor or cap. Only EIRating is clamped and
            ' rounded.
            Calculations.EIValue = dblNewEI
            Calculations.EIValue = dblNewEI
            ' dblNewEI drops below 1 once Del_Rcup passes about 124.4, where 95 * log10 reaches
            ' 199.
            If dblNewEI < 1 Then
                Calculations.EIRating = 1
            Else
                ' A value above 100 is capped at MAXIMUM_SAP only when none of PV, MWT, HE or NT
                ' contributes; otherwise it is rounded and kept above 100. Below 1 the rating is
                ' held at 1. Math.Round rounds half to even by default, so 72.5 gives 72 and 73.5
                ' gives 74.
                If (dblNewEI > 100.0#) And Calculations.dblField110PV = 0 And Calculations.dblField110MWT = 0 And Calculations.dblField110HE = 0 And Calculations.dblField110NT = 0 Then
                    ' A value above 100 can come only from the linear form with a negative
                    ' Del_Rcup, which means field 119 is negative. For example, -10 gives 113.4.
                    Calculations.EIRating = MAXIMUM_SAP
                Else
                    Calculations.EIRating = CInt(Math.Round(dblNewEI, 0))
                End If
            End If
            ' The band is taken from the rounded or capped rating, not from the raw EIValue.
            Calculations.EIBand = GetSAPBand(Calculations.EIRating)

            'Field101-107 - PrimaryEnergy
            Calculations.PrimaryEnergy = Calculations.dblField115PrimaryEnergy + Calculations.dblField116PrimaryEnergy - Calculations.dblField110PVPrimaryEnergy - Calculations.dblField110MWTPrimaryEnergy - Calculations.dblField110HEPrimaryEnergy - Calculations.dblField110NTPrimaryEnergy + Calculations.dblField111NTPrimaryEnergy
            ' Divides the unrounded primary energy by the same dblField5 used for field 120.
            Calculations.PrimaryEnergyM2 = Calculations.PrimaryEnergy / Calculations.dblField5


            ' Energy is ByRef; these assignments write the results back onto the caller's dwelling
            ' data.
            Energy.CO2Emissions = Calculations.CO2Emissions
            Energy.DERValue = Calculations.DERValue
            Energy.DERrating = Calculations.DERrating
            Energy.EIValue = Calculations.EIValue
            Energy.EIRating = Calculations.EIRating
            Energy.EIBand = Calculations.EIBand
            Energy.PrimaryEnergy = Calculations.PrimaryEnergy
            Energy.PrimaryEnergyM2 = Calculations.PrimaryEnergyM2
        ElseIf (Energy.PrimaryHeatingType = "Local boiler/heat source" Or IsCommunityBoilers(Energy.PrimaryHeatingType)) Then
            If Energy.PrimaryHeatingType = "Local boiler/heat source" Then
                ' Main heating emissions come from the TER energy in the CO2 record at the main
                ' factor. For example, 10000 * 0.194 = 1940. Field 102 does the same for secondary
                ' heating.
                Calculations.dblField101Energy = CO2.dblField85TER : Calculations.dblField101Factor = CO2.dblEmissionsMain
                Calculations.dblField101 = CO2.dblField85TER * CO2.dblEmissionsMain
                Calculations.dblField101PrimaryFactor = CO2.dblPrimaryEnergyMain
                Calculations.dblField101PrimaryEnergy = CO2.dblField85TER * CO2.dblPrimaryEnergyMain
                Calculations.dblField102Energy = CO2.dblField85aTER : Calculations.dblField102Factor = CO2.dblEmissionsSecondary
                Calculations.dblField102 = CO2.dblField85aTER * CO2.dblEmissionsSecondary
                Calculations.dblField102PrimaryFactor = CO2.dblPrimaryEnergySecondary
                Calculations.dblField102PrimaryEnergy = CO2.dblField85aTER * CO2.dblPrimaryEnergySecondary
                'field 103
                If Energy.DHWonlyPresent Then
                    ' With a DHW-only scheme, conventional water heating is cleared. The water
                    ' term then sits in field 108 for CHP or in field 106 otherwise.
                    Calculations.dblField103Energy = 0 : Calculations.dblField103Factor = 0 : Calculations.dblField103 = 0
                    Calculations.dblField103PrimaryFactor = 0 : Calculations.dblField103PrimaryEnergy = 0
                    ' This comparison is case-insensitive under Option Compare Text.
                    If Energy.DHWonlyType = "Community DHW only - CHP" Then
                        ' Only the Energy and Factor parts of 101 and 102 are cleared here.
                        ' dblField101 and dblField102 from above keep their values and still enter
                        ' field 107, while the CHP fields are rebuilt from the DHW-only CHP
                        ' efficiencies.
                        Calculations.dblField101Energy = 0 : Calculations.dblField101Factor = 0 : Calculations.dblField101CHP = Energy.DHWonlyCHPElectricalEfficiency
                        Calculations.dblField102Energy = 0 : Calculations.dblField102Factor = 0 : Calculations.dblField102CHP = Energy.DHWonlyCHPHeatEfficiency
                        Calculations.dblField103Energy = 0 : Calculations.dblField103Factor = 0 : Calculations.dblField103CHP = CO2.dblEmissionsCHPfuel
                        Calculations.dblField103CHPPrimaryEnergy = CO2.dblPrimaryEnergyCHPfuel
                        Calculations.dblField104Energy = 0 : Calculations.dblField104Factor = 0 : Calculations.dblField104CHP = CO2.dblEmissionsCHPelectricity
                        Calculations.dblField104CHPPrimaryEnergy = CO2.dblPrimaryEnergyElectricity
                        ' This is the same 105 to 107 derivation as on the community CHP path,
                        ' with the same zero guards. Here it is fed from the DHW-only electrical
                        ' and heat efficiencies.
                        If Calculations.dblField103CHP <> 0 And Calculations.dblField101CHP <> 0 Then
                            Calculations.dblField105CHP = Calculations.dblField103CHP / Calculations.dblField101CHP * 100.0#
                            Calculations.dblField105CHPPrimaryEnergy = Calculations.dblField103CHPPrimaryEnergy / Calculations.dblField101CHP * 100.0#
                        Else
                            Calculations.dblField105CHP = 0
                            Calculations.dblField105CHPPrimaryEnergy = 0
                        End If
                        If Calculations.dblField102CHP <> 0 And Calculations.dblField101CHP <> 0 Then
                            Calculations.dblField106CHP = Calculations.dblField102CHP / Calculations.dblField101CHP
                        Else
                            Calculations.dblField106CHP = 0
                        End If
                        If (Calculations.dblField105CHP - Calculations.dblField104CHP) <> 0 And Calculations.dblField106CHP <> 0 Then
                            Calculations.dblField107CHP = (Calculations.dblField105CHP - Calculations.dblField104CHP) / Calculations.dblField106CHP
                            Calculations.dblField107CHPPrimaryEnergy = (Calculations.dblField105CHPPrimaryEnergy - Calculations.dblField104CHPPrimaryEnergy) / Calculations.dblField106CHP
                        Else
                            Calculations.dblField107CHP = 0
                            Calculations.dblField107CHPPrimaryEnergy = 0
                        End If
                        ' CO2 is passed ByRef, so this overwrite of dblEfficiency is still visible
                        ' to the caller after the method returns.
                        CO2.dblEfficiency = Energy.CHPHeatEfficiency 'dblEfficiency is re-used here
                        ' Field 108 holds the DHW-only CHP heat: 87a_DHW at the derived CHP
                        ' factor. The field 107 sum adds it before field 108 is reused for
                        ' electricity.
                        Calculations.dblField108Energy = Calculations.dblCommunityField87a_DHW
                        Calculations.dblField108Factor = Calculations.dblField107CHP
                        Calculations.dblField108 = Calculations.dblField108Energy * Calculations.dblField108Factor
                        Calculations.dblField108PrimaryFactor = Calculations.dblField107CHPPrimaryEnergy
                        Calculations.dblField108PrimaryEnergy = Calculations.dblField108Energy * Calculations.dblField107CHPPrimaryEnergy
                        Calculations.dblField109 = CO2.dblEfficiency
                    Else
                        ' As at the CHP path, this write to CO2.dblEfficiency persists on the
                        ' caller's record.
                        CO2.dblEfficiency = Energy.DHWonlyCHPHeatEfficiency 'Transfer of the value to set CO2.dblEfficiency properly
                        Calculations.dblField104 = CO2.dblEfficiency
                        ' Field 104 here holds the DHW-only heat efficiency itself, a percentage.
                        ' The 106 energy is 87b_DHW * 100 divided by that efficiency.
                        Calculations.dblField106Energy = Calculations.dblCommunityField87b_DHW * 100.0# / CO2.dblEfficiency
                        ' The non-CHP DHW-only scheme applies the water factors to the
                        ' efficiency-converted energy. Field 108 is then cleared so that the water
                        ' term is counted only once, in field 106.
                        Calculations.dblField106Factor = CO2.dblEmissionsWater
                        Calculations.dblField106 = Calculations.dblField106Energy * CO2.dblEmissionsWater
                        Calculations.dblField106PrimaryFactor = CO2.dblPrimaryEnergyWater
                        Calculations.dblField106PrimaryEnergy = Calculations.dblField106Energy * CO2.dblPrimaryEnergyWater
                        Calculations.dblField108Energy = 0 : Calculations.dblField108Factor = 0 : Calculations.dblField108 = 0
                        Calculations.dblField108PrimaryFactor = 0 : Calculations.dblField108PrimaryEnergy = 0

                    End If
                Else
                    ' Conventional water heating uses dblConventionalField86a at the water
                    ' factors. The summer share below is kept separately.
                    Calculations.dblField103Energy = Calculations.dblConventionalField86a
                    Calculations.dblField103Factor = CO2.dblEmissionsWater
                    Calculations.dblField103 = Calculations.dblConventionalField86a * CO2.dblEmissionsWater
                    Calculations.dblField103PrimaryFactor = CO2.dblPrimaryEnergyWater
                    Calculations.dblField103PrimaryEnergy = Calculations.dblConventionalField86a * CO2.dblPrimaryEnergyWater

                    ' The summer share uses its own water factors and is summed into field 107
                    ' with the rest.
                    Calculations.dblField103EnergySummer = Calculations.dblField86aSummer
                    Calculations.dblField103FactorSummer = CO2.dblEmissionsWaterSummer
                    Calculations.dblField103Summer = Calculations.dblField86aSummer * CO2.dblEmissionsWaterSummer
                    Calculations.dblField103PrimaryFactorSummer = CO2.dblPrimaryEnergyWaterSummer
                    Calculations.dblField103PrimaryEnergySummer = Calculations.dblField86aSummer * CO2.dblPrimaryEnergyWaterSummer

                    ' Fields 104, 106 and 108 are cleared so that the field 107 sum below takes
                    ' nothing from them when water is heated conventionally.
                    Calculations.dblField104Energy = 0 : Calculations.dblField104Factor = 0 : Calculations.dblField104 = 0
                    Calculations.dblField104CHP = 0 : Calculations.dblField104CHPPrimaryEnergy = 0
                    Calculations.dblField106Energy = 0 : Calculations.dblField106Factor = 0 : Calculations.dblField106 = 0
                    Calculations.dblField106PrimaryFactor = 0 : Calculations.dblField106PrimaryEnergy = 0
                    Calculations.dblField108Energy = 0 : Calculations.dblField108Factor = 0 : Calculations.dblField108 = 0
                    Calculations.dblField108PrimaryFactor = 0 : Calculations.dblField108PrimaryEnergy = 0
                End If
                ' Field 105 is cleared on every local-boiler path because it is not part of this
                ' branch's field 107 sum.
                Calculations.dblField105Energy = 0 : Calculations.dblField105Factor = 0 : Calculations.dblField105 = 0
                Calculations.dblField105PrimaryFactor = 0 : Calculations.dblField105PrimaryEnergy = 0
                'field 107
                Calculations.dblField107 = Calculations.dblField101 + Calculations.dblField102 + Calculations.dblField103 + Calculations.dblField103Summer + Calculations.dblField106 + Calculations.dblField108
                ' The primary-energy sum takes the same six terms as the field 107 emissions sum
                ' above.
                Calculations.dblField107PrimaryEnergy = Calculations.dblField101PrimaryEnergy + Calculations.dblField102PrimaryEnergy + Calculations.dblField103PrimaryEnergy + Calculations.dblField103PrimaryEnergySummer + Calculations.dblField106PrimaryEnergy + Calculations.dblField108PrimaryEnergy
                'field 108
                Calculations.dblField108Energy = Calculations.dblConventionalField87
                Calculations.dblField108Factor = CO2.dblEmissionsElectricity
                Calculations.dblField108 = Calculations.dblConventionalField87 * CO2.dblEmissionsElectricity
                Calculations.dblField108PrimaryFactor = CO2.dblPrimaryEnergyElectricity
                Calculations.dblField108PrimaryEnergy = Calculations.dblConventionalField87 * CO2.dblPrimaryEnergyElectricity
                'field 109
                Calculations.dblField109Energy = CO2.dblLightingEnergy
                Calculations.dblField109Factor = CO2.dblEmissionsElectricity
                Calculations.dblField109 = CO2.dblLightingEnergy * CO2.dblEmissionsElectricity
                Calculations.dblField109PrimaryFactor = CO2.dblPrimaryEnergyElectricity
                Calculations.dblField109PrimaryEnergy = CO2.dblLightingEnergy * CO2.dblPrimaryEnergyElectricity
                'field 110
                Calculations.dblField110Energy = Calculations.dblField95PV
                Calculations.dblField110Factor = Calculations.dblSavedEmissionsPV
                Calculations.dblField110 = Calculations.dblField95PV * Calculations.dblSavedEmissionsPV
                Calculations.dblField110PrimaryFactor = Calculations.dblSavedPrimaryEnergyPV
                Calculations.dblField110PrimaryEnergy = Calculations.dblField95PV * Calculations.dblSavedPrimaryEnergyPV
                'field 111
                Calculations.dblField111Energy = CO2.dblField96PV
                Calculations.dblField111Factor = CO2.dblUsedEmissionsPV
                Calculations.dblField111 = CO2.dblField96PV * CO2.dblUsedEmissionsPV
                Calculations.dblField111PrimaryFactor = CO2.dblUsedPrimaryEnergyPV
                Calculations.dblField111PrimaryEnergy = CO2.dblField96PV * CO2.dblUsedPrimaryEnergyPV
            ElseIf IsCommunityBoilers(Energy.PrimaryHeatingType) Then
                'field 101
                Calculations.dblField101Energy = 0 : Calculations.dblField101Factor = 0 : Calculations.dblField101 = 0
                Calculations.dblField101PrimaryFactor = 0 : Calculations.dblField101PrimaryEnergy = 0
                'field 102
                Calculations.dblField102Energy = 0 : Calculations.dblField102Factor = 0 : Calculations.dblField102 = 0
                Calculations.dblField102PrimaryFactor = 0 : Calculations.dblField102PrimaryEnergy = 0
                'field 103
                Calculations.dblField103Energy = 0 : Calculations.dblField103Factor = 0 : Calculations.dblField103 = 0
                Calculations.dblField103PrimaryFactor = 0 : Calculations.dblField103PrimaryEnergy = 0
                'field 104
                Calculations.dblField104 = CO2.dblEfficiency
                Calculations.dblField104_2 = Energy.CHPHeatEfficiency
                'field 105-106
                Calculations.dblField105Energy = Calculations.dblCommunityField87 * 100.0# / CO2.dblEfficiency
                Calculations.dblField105Factor = CO2.dblEmissionsMain
                Calculations.dblField105 = Calculations.dblField105Energy * CO2.dblEmissionsMain
                Calculations.dblField105PrimaryFactor = CO2.dblPrimaryEnergyMain
                Calculations.dblField105PrimaryEnergy = Calculations.dblField105Energy * CO2.dblPrimaryEnergyMain
                'Main2 should always be calculated when using the introduced Energy indeces. However, it can be NA or None, which require exceptions.
                If Energy.PrimaryHeatingFuel2 <> "N/A" And Energy.PrimaryHeatingFuel2 <> "None" Then
                    ' The second source converts dblCommunityField86 through CHPHeatEfficiency at
                    ' the Main2 factors. The "N/A" and "None" checks ignore case.
                    Calculations.dblField105Energy_2 = Calculations.dblCommunityField86 * 100.0# / Energy.CHPHeatEfficiency
                    Calculations.dblField105Factor_2 = CO2.dblEmissionsMain2
                    Calculations.dblField105_2 = Calculations.dblField105Energy_2 * CO2.dblEmissionsMain2
                    Calculations.dblField105PrimaryFactor_2 = CO2.dblPrimaryEnergyMain2
                    Calculations.dblField105PrimaryEnergy_2 = Calculations.dblField105Energy_2 * CO2.dblPrimaryEnergyMain2
                Else
                    Calculations.dblField105Energy_2 = 0 : Calculations.dblField105Factor_2 = 0 : Calculations.dblField105_2 = 0
                    Calculations.dblField105PrimaryFactor_2 = 0 : Calculations.dblField105PrimaryEnergy_2 = 0
                End If
                'field 106
                If Energy.DHWonlyType = "Community DHW only - CHP" Then
                    ' This re-derives 107CHP from the DHW-only CHP efficiencies. The 101 to 103
                    ' totals set to zero above stay zero.
                    Calculations.dblField101Energy = 0 : Calculations.dblField101Factor = 0 : Calculations.dblField101CHP = Energy.DHWonlyCHPElectricalEfficiency
                    Calculations.dblField102Energy = 0 : Calculations.dblField102Factor = 0 : Calculations.dblField102CHP = Energy.DHWonlyCHPHeatEfficiency
                    Calculations.dblField103Energy = 0 : Calculations.dblField103Factor = 0 : Calculations.dblField103CHP = CO2.dblEmissionsCHPfuel
                    Calculations.dblField103CHPPrimaryEnergy = CO2.dblPrimaryEnergyCHPfuel
                    Calculations.dblField104Energy = 0 : Calculations.dblField104Factor = 0 : Calculations.dblField104CHP = CO2.dblEmissionsCHPelectricity
                    Calculations.dblField104CHPPrimaryEnergy = CO2.dblPrimaryEnergyElectricity
                    If Calculations.dblField103CHP <> 0 And Calculations.dblField101CHP <> 0 Then
                        Calculations.dblField105CHP = Calculations.dblField103CHP / Calculations.dblField101CHP * 100.0#
                        Calculations.dblField105CHPPrimaryEnergy = Calculations.dblField103CHPPrimaryEnergy / Calculations.dblField101CHP * 100.0#
                    Else
                        Calculations.dblField105CHP = 0
                        Calculations.dblField105CHPPrimaryEnergy = 0
                    End If
                    If Calculations.dblField102CHP <> 0 And Calculations.dblField101CHP <> 0 Then
                        Calculations.dblField106CHP = Calculations.dblField102CHP / Calculations.dblField101CHP
                    Else
                        Calculations.dblField106CHP = 0
                    End If
                    If (Calculations.dblField105CHP - Calculations.dblField104CHP) <> 0 And Calculations.dblField106CHP <> 0 Then
                        Calculations.dblField107CHP = (Calculations.dblField105CHP - Calculations.dblField104CHP) / Calculations.dblField106CHP
                        Calculations.dblField107CHPPrimaryEnergy = (Calculations.dblField105CHPPrimaryEnergy - Calculations.dblField104CHPPrimaryEnergy) / Calculations.dblField106CHP
                    Else
                        Calculations.dblField107CHP = 0
                        Calculations.dblField107CHPPrimaryEnergy = 0
                    End If

                    ' DHW-only CHP water heating is 87a_DHW at the derived CHP factors. The second
                    ' water term is cleared so that the field 107 sum takes only this one.
                    Calculations.dblField106Energy = Calculations.dblCommunityField87a_DHW
                    Calculations.dblField106Factor = Calculations.dblField107CHP
                    Calculations.dblField106 = Calculations.dblField106Energy * Calculations.dblField106Factor
                    Calculations.dblField106PrimaryFactor = Calculations.dblField107CHPPrimaryEnergy
                    Calculations.dblField106PrimaryEnergy = Calculations.dblField106Energy * Calculations.dblField107CHPPrimaryEnergy
                    Calculations.dblField106Energy_2 = 0 : Calculations.dblField106Factor_2 = 0 : Calculations.dblField106_2 = 0
                    Calculations.dblField106PrimaryFactor_2 = 0 : Calculations.dblField106PrimaryEnergy_2 = 0
                Else

                    ' Electric immersion water uses dblField51 as delivered energy, without the
                    ' efficiency division, but still at the water factor.
                    If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                        Calculations.dblField106Energy = Calculations.dblField51
                    Else
                        ' For example, 87b = 3000 at 80 percent gives 3750, priced at the water
                        ' factors.
                        Calculations.dblField106Energy = Calculations.dblCommunityField87b * 100.0# / CO2.dblEfficiency
                    End If
                    Calculations.dblField106Factor = CO2.dblEmissionsWater
                    Calculations.dblField106 = Calculations.dblField106Energy * CO2.dblEmissionsWater
                    Calculations.dblField106PrimaryFactor = CO2.dblPrimaryEnergyWater
                    Calculations.dblField106PrimaryEnergy = Calculations.dblField106Energy * CO2.dblPrimaryEnergyWater
                    'Main2 should always be calculated when using the introduced Energy indeces. However, it can be NA or None, which requires exceptions.
                    If Energy.PrimaryHeatingFuel2 <> "N/A" And Energy.PrimaryHeatingFuel2 <> "None" Then
                        ' The second water term uses dblCommunityField87a with CHPHeatEfficiency
                        ' and the Water2 factors.
                        Calculations.dblField106Energy_2 = Calculations.dblCommunityField87a * 100.0# / Energy.CHPHeatEfficiency
                        ' This branch converts 87a through the second source's heat efficiency,
                        ' while field 105_2 converts 86.
                        Calculations.dblField106Factor_2 = CO2.dblEmissionsWater2
                        Calculations.dblField106_2 = Calculations.dblField106Energy_2 * CO2.dblEmissionsWater2
                        Calculations.dblField106PrimaryFactor_2 = CO2.dblPrimaryEnergyWater2
                        Calculations.dblField106PrimaryEnergy_2 = Calculations.dblField106Energy_2 * CO2.dblPrimaryEnergyWater2
                    Else
                        Calculations.dblField106Energy_2 = 0 : Calculations.dblField106Factor_2 = 0 : Calculations.dblField106_2 = 0
                        Calculations.dblField106PrimaryFactor_2 = 0 : Calculations.dblField106PrimaryEnergy_2 = 0
                    End If

                End If
                'field 107
                Calculations.dblField107 = Calculations.dblField105 + Calculations.dblField105_2 + Calculations.dblField106 + Calculations.dblField106_2
                ' The primary-energy twin of field 107, built from the same four terms.
                Calculations.dblField107PrimaryEnergy = Calculations.dblField105PrimaryEnergy + Calculations.dblField105PrimaryEnergy_2 + Calculations.dblField106PrimaryEnergy + Calculations.dblField106PrimaryEnergy_2
                'field 108
                Calculations.dblField108Energy = Calculations.dblCommunityField88
                Calculations.dblField108Factor = CO2.dblEmissionsElectricity
                Calculations.dblField108 = Calculations.dblCommunityField88 * CO2.dblEmissionsElectricity
                Calculations.dblField108PrimaryFactor = CO2.dblPrimaryEnergyElectricity
                Calculations.dblField108PrimaryEnergy = Calculations.dblCommunityField88 * CO2.dblPrimaryEnergyElectricity
                'field 109
                Calculations.dblField109Energy = CO2.dblLightingEnergy
                Calculations.dblField109Factor = CO2.dblEmissionsElectricity
                Calculations.dblField109 = CO2.dblLightingEnergy * CO2.dblEmissionsElectricity
                Calculations.dblField109PrimaryFactor = CO2.dblPrimaryEnergyElectricity
                Calculations.dblField109PrimaryEnergy = CO2.dblLightingEnergy * CO2.dblPrimaryEnergyElectricity
                'field 110
                Calculations.dblField110Energy = Calculations.dblCommunityField95
                ' Fields 110 and 111 apply the general electricity factors to dblCommunityField95
                ' and 96. The CHP path used the CHP electricity factors for the same inputs in
                ' fields 117 and 118.
                Calculations.dblField110Factor = CO2.dblEmissionsElectricity
                Calculations.dblField110 = Calculations.dblCommunityField95 * CO2.dblEmissionsElectricity
                Calculations.dblField110PrimaryFactor = CO2.dblPrimaryEnergyElectricity
                Calculations.dblField110PrimaryEnergy = Calculations.dblCommunityField95 * CO2.dblPrimaryEnergyElectricity
                'field 111
                Calculations.dblField111Energy = Calculations.dblCommunityField96
                Calculations.dblField111Factor = CO2.dblEmissionsElectricity
                Calculations.dblField111 = Calculations.dblCommunityField96 * CO2.dblEmissionsElectricity
                Calculations.dblField111PrimaryFactor = CO2.dblPrimaryEnergyElectricity
                Calculations.dblField111PrimaryEnergy = Calculations.dblCommunityField96 * CO2.dblPrimaryEnergyElectricity
            End If
            'field 112
            Dim field112PositiveOnly As Double
            ' Field 107 is clamped at zero for the total. dblField112TER below takes it unclamped
            ' and without the renewable adjustments.
            If Calculations.dblField107 >= 0 Then
                ' A negative field 107 adds nothing to the field 112 total. The renewable terms
                ' can still take field 112 below zero.
                field112PositiveOnly = Calculations.dblField107
            Else
                field112PositiveOnly = 0
            End If
            ' For example, 107 = 2000, 108 = 200 and 109 = 160 with no renewables gives 2360,
            ' reported as 2.4.
            Calculations.dblField112 = field112PositiveOnly + Calculations.dblField108 + Calculations.dblField109 - Calculations.dblField110PV - Calculations.dblField110MC - Calculations.dblField110MWT - Calculations.dblField110HE - Calculations.dblField110NT + Calculations.dblField111MC + Calculations.dblField111NT
            'field 112 (worksheet 19): redefined for the TER calculation
            Calculations.dblField112TER = Calculations.dblField107 + Calculations.dblField108 + Calculations.dblField109

            ' This uses the same divide-by-1000, one-decimal rounding as the CHP branch.
            Calculations.CO2Emissions = Math.Round((Calculations.dblField112) / 1000.0#, 1)
            'field 113
            Calculations.dblField113 = Calculations.dblField112 / Calculations.dblField5
            Calculations.DERValue = Calculations.dblField113
            ' The unrounded field 113 is kept in DERValue. The two-decimal figure goes only to
            ' DERrating.
            Calculations.DERrating = Math.Round(Calculations.DERValue, 2)
            'EIValue
            If Energy.DHWonlyPresent And Energy.DHWonlyType = "Community DHW only - CHP" Then
                ' This test comes first, so a local boiler with a DHW-only CHP scheme is rated on
                ' dblField112, not on the conventional numerator.
                Del_Rcup = Calculations.dblField112 / (Calculations.dblField5 + 45)
            ElseIf Energy.PrimaryHeatingType = "Local boiler/heat source" Then
                ' The local-boiler rating uses dblConventionalField85 and 85a with the main and
                ' secondary factors, not the TER values in fields 101 and 102. It also subtracts
                ' dblField110 and adds dblField111 from this method, so its numerator can differ
                ' from dblField112.
                Dim ConventionalField85 As Double, ConventionalField85a As Double, Denominator As Double, d88 As Double, 'representational variables
                    levered_Numerator As Double
                ' Main and secondary emissions are rebuilt from the conventional energy values.
                ' They replace fields 101 and 102 in this rating only.
                ConventionalField85 = Calculations.dblConventionalField85 * CO2.dblEmissionsMain
                ConventionalField85a = Calculations.dblConventionalField85a * CO2.dblEmissionsSecondary
                Denominator = ConventionalField85 + ConventionalField85a + Calculations.dblField103 + Calculations.dblField103Summer + Calculations.dblField106
                ' This is the same lighting product that field 109 holds on this branch.
                d88 = CO2.dblLightingEnergy * CO2.dblEmissionsElectricity
                levered_Numerator = Denominator + Calculations.dblField108 + d88 - Calculations.dblField110 - Calculations.dblField110MC - Calculations.dblField110MWT - Calculations.dblField110HE - Calculations.dblField110NT + Calculations.dblField111 + Calculations.dblField111MC + Calculations.dblField111NT
                ' The outer condition allows only local or community boilers, so one of these
                ' three branches always sets Del_Rcup.
                Del_Rcup = levered_Numerator / (Calculations.dblField5 + 45)
            ElseIf IsCommunityBoilers(Energy.PrimaryHeatingType) Then
                ' For community boilers the rating uses the same total as the emissions figure,
                ' including the clamp on field 107.
                Del_Rcup = Calculations.dblField112 / (Calculations.dblField5 + 45)
            End If
            ' For example, Del_Rcup = 60: log10(60) = 1.778, and 200 - 95 * 1.778 = 31.1, which
            ' gives a rating of 31.
            If Del_Rcup >= 28.3 Then
                dblNewEI = 200 - (95 * Math.Log10(Del_Rcup))
            Else
                dblNewEI = 100 - (1.34 * Del_Rcup)
            End If
            ' The raw value is stored before any floor, cap or rounding.
            Calculations.EIValue = dblNewEI
            If dblNewEI < 1 Then
                Calculations.EIRating = 1
            Else
                ' This cap tests the dblField95 inputs, while the CHP branch tests the dblField110
                ' values. If any of them is nonzero, a value above 100 is rounded and kept.
                If (dblNewEI > 100.0#) And Calculations.dblField95PV = 0 And Calculations.dblField95MC = 0 And Calculations.dblField95MWT = 0 And Calculations.dblField95HE = 0 And Calculations.dblField95NT = 0 Then
                    Calculations.EIRating = MAXIMUM_SAP
                Else
                    ' Math.Round returns a whole-valued Double, so CInt converts it exactly.
                    Calculations.EIRating = CInt(Math.Round(dblNewEI, 0))
                End If
            End If
            ' The band is taken from the clamped and rounded rating.
            Calculations.EIBand = GetSAPBand(Calculations.EIRating)

            'Field101-Field112 - PrimaryEnergy
            Calculations.PrimaryEnergy = Calculations.dblField107PrimaryEnergy + Calculations.dblField108PrimaryEnergy + Calculations.dblField109PrimaryEnergy - Calculations.dblField110PVPrimaryEnergy - Calculations.dblField110MCPrimaryEnergy - Calculations.dblField110MWTPrimaryEnergy - Calculations.dblField110HEPrimaryEnergy - Calculations.dblField110NTPrimaryEnergy + Calculations.dblField111MCPrimaryEnergy + Calculations.dblField111NTPrimaryEnergy
            ' Like field 113, this divides by dblField5 without rounding.
            Calculations.PrimaryEnergyM2 = Calculations.PrimaryEnergy / Calculations.dblField5


            ' Energy is ByRef, so these results replace the caller's stored figures.
            Energy.CO2Emissions = Calculations.CO2Emissions
            Energy.DERValue = Calculations.DERValue
            Energy.DERrating = Calculations.DERrating
            Energy.EIValue = Calculations.EIValue
            Energy.EIRating = Calculations.EIRating
            Energy.EIBand = Calculations.EIBand
            Energy.PrimaryEnergy = Calculations.PrimaryEnergy
            Energy.PrimaryEnergyM2 = Calculations.PrimaryEnergyM2
            ' Once results are copied, the CHP working fields and fields 114 to 120 are zeroed so
            ' values from a CHP run do not remain on Calculations. dblField112 and dblField113
            ' keep this branch's values; only their Energy and Factor parts are cleared.
            Calculations.dblField101CHP = 0
            Calculations.dblField102CHP = 0
            Calculations.dblField103CHP = 0
            Calculations.dblField104CHP = 0
            Calculations.dblField105CHP = 0
            Calculations.dblField106CHP = 0
            Calculations.dblField107CHP = 0
            Calculations.dblField112Energy = 0
            Calculations.dblField112Factor = 0
            Calculations.dblField113Energy = 0
            Calculations.dblField113Factor = 0
            Calculations.dblField114 = 0
            Calculations.dblField115 = 0
            Calculations.dblField116 = 0
            Calculations.dblField116Adjusted = 0
            Calculations.dblField117 = 0
            Calculations.dblField118 = 0
            Calculations.dblField119 = 0
            Calculations.dblField120 = 0
        End If
        ' If the primary heating type matches neither branch, nothing on Calculations or Energy is
        ' written, and True is still returned.
        CalculateSAP_CO2 = blnOk
    End Function
End Class
