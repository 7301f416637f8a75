' Works out fabric and solar inputs for the energy calculation: floor U-values from floor geometry
' and insulation, window and door U-values and glass g-values from lookup tables, per-orientation
' solar gains, and mean internal temperatures interpolated from a table by HLP.
' CalculateFloorUValueSimple fills in defaults and hands off to CalculateFloorUValue.
' GetSolarFlux, RDGetSolarFluxRooflight and GetSolarFluxSummer all take the g-value and frame
' factor from GetSolarTransmittanceFactor and GetFrameFactor. The first two add gains into running
' totals held in PhaseOutputs fields, so repeated calls for several windows build up sums.
' Failures are reported through the shared strErrorMessage and related fields, and tables are read
' through the inherited sql helpers. Option Compare Text makes every string "=" and Select Case
' match in this file case-insensitive.
Option Compare Text


Partial Public Class SAP2005Calculations
    Inherits SQLInterface


    ''' <summary>
    ''' Builds the full floor-type call from a few survey inputs. The soil is always clay/silt,
    ''' there is no edge insulation, the walls are never flagged as insulated and basement wall
    ''' resistance is zero. For example, "100" with a type other than "None" gives 0.1 / 0.035 ≈
    ''' 2.857 of insulation resistance.
    ''' </summary>
    Public Function CalculateFloorUValueSimple(ByVal strInsulationType As String, ByVal strInsulationThickness As String, ByVal dblArea As Double, ByVal dblPerimeter As Double, ByVal fSuspendedFloorPresent As Boolean, Optional ByVal dblWallThickness As Double = 0.0#) As Double


        Dim intFloorType As sapFloorType
        Dim intSoilType As sapSoilType
        Dim dblFloorInsRvalue As Double
        Dim dblFloorInsThicknessM As Double
        Dim dblFloorInsConductivity As Double
        Dim fSuspendedFloorInsulated As Boolean
        Dim fSuspendedFloorWallsInsulated As Boolean
        Dim dblGroundFloorEdgeInsulationFactor As Double
        Dim dblBasementResistanceWalls As Double

        Dim dblUValue As Double

        If fSuspendedFloorPresent Then
            intFloorType = sapFloorType.sapFloorTypeSuspendedFloor
        Else
            intFloorType = sapFloorType.sapFloorTypeSlabOnGroundFloor
        End If
        intSoilType = sapSoilType.sapSoilTypeClayOrSilt

        ' A zero wall thickness, which is also the default, becomes 0.225, so a caller cannot pass
        ' a real zero through this method.
        If dblWallThickness = 0.0# Then dblWallThickness = 0.225

        'calculate insulation resistance
        If strInsulationType <> "None" Then
            ' Any type other than "None" counts as insulated, empty text included, and the match
            ' ignores case.
            dblFloorInsConductivity = 0.035
            ' Val reads only the leading number of the text, so "100mm" gives 100 and non-numeric
            ' text gives 0. In that case the resistance is 0 even though the type says insulated.
            dblFloorInsThicknessM = Val(strInsulationThickness) / 1000
            dblFloorInsRvalue = dblFloorInsThicknessM / dblFloorInsConductivity

        Else
            dblFloorInsRvalue = 0.0#
        End If
        dblGroundFloorEdgeInsulationFactor = 0.0#


        'additional put in
        If fSuspendedFloorPresent And strInsulationType <> "None" Then
            ' For a slab floor this flag is always False. For a suspended floor it follows the
            ' insulation type, while the same resistance also goes through as dblResistanceFloor.
            fSuspendedFloorInsulated = True
        Else
            fSuspendedFloorInsulated = False
        End If
        fSuspendedFloorWallsInsulated = False

        dblBasementResistanceWalls = 0.0#

        dblUValue = CalculateFloorUValue(intFloorType, intSoilType,
                                         dblPerimeter, dblArea, dblWallThickness,
                                         dblFloorInsRvalue, dblGroundFloorEdgeInsulationFactor,
                                         fSuspendedFloorInsulated, fSuspendedFloorWallsInsulated, dblBasementResistanceWalls)

        ' CalculateFloorUValue has already rounded to four places. This second rounding to two
        ' places is what callers of the simple form get.
        dblUValue = Math.Round(dblUValue, 2)

        CalculateFloorUValueSimple = dblUValue
    End Function



    ''' <summary>
    ''' Picks a formula by floor type, using W = 2 × area / perimeter as the characteristic floor
    ''' width. For example, area 50 and perimeter 30 give W ≈ 3.333. A floor type other than the
    ''' three handled leaves the result at 0. A zero perimeter with a nonzero area makes W infinite
    ''' under Double division rather than raising an error.
    ''' </summary>
    Public Function CalculateFloorUValue(ByVal intFloorType As sapFloorType,
                                         ByVal intSoilType As sapSoilType,
                                         ByVal dblPerimeter As Double,
                                         ByVal dblArea As Double,
                                         ByVal dblWallThickness As Double,
                                         Optional ByVal dblResistanceFloor As Double = 0.0#,
                                         Optional ByVal dblGroundFloorEdgeInsulationFactor As Double = 0.0#,
                                         Optional ByVal fSuspendedFloorInsulated As Boolean = False,
                                         Optional ByVal fSuspendedFloorWallsInsulated As Boolean = False,
                                         Optional ByVal dblBasementResistanceWalls As Double = 0.0#) As Double

        Dim dblValue As Double 'temporary result

        Dim dblW As Double   'width of ground floor(m)

        Dim dblSoilRValue As Double
        Dim dblC As Double       'corrected thickness of floor
        Dim dblU As Double       'u-value of ground floor
        Dim dblR1 As Double
        Dim dblU0 As Double

        Dim dblF As Double
        Dim dblG As Double
        Dim dblH As Double
        Dim dblK As Double
        Dim dblL As Double

        Dim dblN As Double
        Dim dblP As Double
        Dim dblQ As Double
        Dim dblR As Double

        Dim dblExtWallCombinedR As Double
        Dim dblBasementHeight As Double


        'get soil r value

        If intSoilType = sapSoilType.sapSoilTypeClayOrSilt Then
            ' A soil type outside the three handled leaves this at 0. The F terms then become 0,
            ' and the slab and basement results become 0 with them.
            dblSoilRValue = 1.5
        ElseIf intSoilType = sapSoilType.sapSoilTypeSandOrGravel Then
            dblSoilRValue = 2.0#
        ElseIf intSoilType = sapSoilType.sapSoilTypeRock Then
            dblSoilRValue = 3.5#
        End If


        'work out width of floor
        dblW = 2 * (dblArea / dblPerimeter)

        'set floor characteristics for various situations

        'slab on ground floor
        If intFloorType = sapFloorType.sapFloorTypeSlabOnGroundFloor Then

            ' With wall 0.225, soil 1.5 and no floor resistance, C = 0.225 + 1.5 × 0.21 = 0.54.
            dblC = dblWallThickness + dblSoilRValue * (0.17 + dblResistanceFloor + 0.04)

            ' This test decides which formula applies. With C = 0.54 and W ≈ 3.333, the first
            ' branch runs, with F = 3 / (10.472 + 0.54) ≈ 0.272 and G = 10.472 / 0.54 + 1 ≈ 20.39.
            If dblC < dblW Then

                dblF = (2 * dblSoilRValue) / (Math.PI * dblW + dblC)
                dblG = ((Math.PI * dblW) / dblC) + 1
                dblU = dblF * LN(dblG)

            Else

                ' This branch is used when C is at least W, as with heavy insulation. With R ≈
                ' 2.857, C = 0.225 + 1.5 × 3.067 ≈ 4.825 > 3.333, so U = 1.5 / (1.523 + 4.825) ≈
                ' 0.236.
                dblU = dblSoilRValue / (0.457 * dblW + dblC)

            End If

            ' A nonzero edge factor lowers U by 2 × factor / W. For example, 0.1 with W ≈ 3.333
            ' takes off 0.06. A zero factor leaves U untouched.
            If dblGroundFloorEdgeInsulationFactor = 0 Then
                dblValue = dblU
            Else
                dblValue = dblU - ((2 * dblGroundFloorEdgeInsulationFactor) / dblW)
            End If

        ElseIf intFloorType = sapFloorType.sapFloorTypeSuspendedFloor Then

            'suspended floor
            'these requirements are those known to us at present, and will be confirmed by BRESCU when the report is published

            'calculate some required parameters

            dblN = 0.2

            'underside of sub-floor insulation
            If fSuspendedFloorInsulated Then
                dblR = 0.5
            Else
                dblR = 1 / (0.17 + dblResistanceFloor + 0.17)
            End If

            'walls
            If fSuspendedFloorWallsInsulated Then
                ' P feeds the first term of H below as 2 × Q × P / W. Insulated walls therefore
                ' cut that term to a third.
                dblP = 0.5
            Else
                dblP = 1.5
            End If


            dblQ = 0.3 'air layer is 300mm
            dblK = 0.003  'conductivity
            dblBasementHeight = 5 '5m height basement. Note must be mulitiplied by perimeter
            dblL = 0.05  'additional R value from air layers from BRESCU method

            ' Unlike the slab C, this combined value leaves out the floor resistance. The floor
            ' resistance is added in series in the final expression instead. With default inputs
            ' it equals 0.54.
            dblExtWallCombinedR = dblWallThickness + dblSoilRValue * (0.17 + 0.04)

            dblF = (2 * dblSoilRValue) / (Math.PI * dblW + dblExtWallCombinedR)
            dblG = LN((Math.PI * dblW) / dblExtWallCombinedR + 1)

            dblR1 = dblF * dblG
            ' F and G are reused here for two new terms of H. With P = 1.5 and W ≈ 3.333, F = 0.9
            ' / 3.333 = 0.27 and G = 1.0875 / 3.333 ≈ 0.326, so H ≈ 0.596.
            dblF = (2 * dblQ * dblP) / (dblW)
            dblG = (1450 * dblK * dblBasementHeight * dblL) / dblW
            dblH = dblF + dblG

            ' The floor resistance, the fixed 0.34 and N, and the inverse of (R1 + H) add in
            ' series. The sum is inverted to give the U-value.
            dblValue = 1 / (0.34 + dblResistanceFloor + dblN + (1 / (dblR1 + dblH)))

        ElseIf intFloorType = sapFloorType.sapFloorTypeHeatedBasementFloor Then

            ' This is the same C as for a slab. A fixed basement height of 2.5 then replaces the 5
            ' used on the suspended path. Half the height is added to C both in the branch test
            ' and in the formulas.
            dblC = dblWallThickness + dblSoilRValue * (0.17 + dblResistanceFloor + 0.04)

            dblBasementHeight = 2.5

            ' With C = 0.54, C + 1.25 = 1.79 < W ≈ 3.333, so the first branch applies.
            If dblC + (0.5 * dblBasementHeight) < dblW Then

                dblF = (2 * dblSoilRValue) / (Math.PI * dblW + dblC + (0.5 * dblBasementHeight))
                dblG = LN((Math.PI * dblW) / (dblC + (0.5 * dblBasementHeight)) + 1)
                dblU = dblF * dblG

            Else

                dblU = dblSoilRValue / (0.457 * dblW + dblC + (0.5 * dblBasementHeight))

            End If

            'now calculate basement walls
            dblR1 = dblSoilRValue * (0.17 + dblBasementResistanceWalls + 0.04)

            ' The wall part uses R1 from the wall resistance, set just above, and the floor's C.
            ' U0 is the product of the three factors.
            dblF = (2 * dblSoilRValue) / (Math.PI * dblBasementHeight)
            dblG = 1 + 0.5 * dblC / (dblC + dblBasementHeight)
            dblH = LN((dblBasementHeight / dblR1) + 1)

            dblU0 = dblF * dblG * dblH


            'now calculate u-value
            dblF = dblArea * dblU + dblBasementHeight * dblPerimeter * dblU0
            dblG = dblArea + dblBasementHeight * dblPerimeter


            dblValue = dblF / dblG


        End If

        ' The result is rounded to four places. An unhandled floor type returns 0 here.
        CalculateFloorUValue = Math.Round(dblValue, 4)

    End Function


    'RdSAP7 mean internal temperature
    Private Function GetMeanInternalTemperature(ByVal dblHLP As Double, ByVal intHeatingType As Integer) As Double
        ' Looks up by HLP in three steps: first an exact row, then the nearest row below and the
        ' nearest row above, and finally the two bracketing points are handed to InterPolate. If
        ' the value lies outside the table at either end, a fixed per-heating-type value is used
        ' instead. A heating type outside 1–5 gives 0 in that case.
        Dim strFields(1) As String
        Dim varValues(1) As Object
        Dim dblValue As Double
        Dim fContinue As Boolean
        Dim varResult As Object
        Dim strTable As String
        Dim strField As String
        Dim strFilter As String
        Dim strOrderBy As String
        Dim fOK As Boolean

        Dim dblHLP1 As Double
        Dim dblHLP2 As Double
        Dim dblTemp1 As Double
        Dim dblTemp2 As Double

        strFields(0) = "HLP"
        ' The column read depends on the heating type; type 3 reads "HeatingType3". The same
        ' column is used for the exact search and the bracketing searches.
        strFields(1) = "HeatingType" & CStr(intHeatingType)

        varResult = Nothing
        fContinue = True
        dblValue = 0.0#

        'try exact matches first of all
        strTable = "983 RdSAP2005-SAP - Mean Internal Temperature"
        strField = "HeatingType" & CStr(intHeatingType)
        ' The HLP is placed into the filter through CStr, so it must equal a stored value exactly
        ' to count as a match.
        strFilter = "HLP = " & CStr(dblHLP)
        strOrderBy = vbNullString
        fOK = sqlFindField(strTable, strField, varResult, strFilter, strOrderBy)

        If fOK Then
            'exact match found
            fContinue = False
            dblValue = CDbl(varResult)
        End If

        If fContinue Then

            'if no exact match found then find smaller value
            strFilter = "HLP < " & CStr(dblHLP)
            ' Descending order puts the nearest smaller HLP first. This relies on sqlFindFields
            ' taking the first row returned.
            strOrderBy = "HLP DESC"

            'try find the first line that corresponds to a HLP value less than the dblHLP value given
            fOK = sqlFindFields(strTable, strFields, varValues, strFilter, strOrderBy)

            If fOK Then
                dblHLP1 = CDbl(varValues(0))
                dblTemp1 = CDbl(varValues(1))
            Else
                ' Finding no smaller row means dblHLP is below every table row. A constant
                ' replaces interpolation, and the search above is skipped.
                fContinue = False

                'no smaller value can be found. Use extrapolation
                If intHeatingType = 1 Then
                    dblValue = 18.88
                ElseIf intHeatingType = 2 Then
                    dblValue = 19.32
                ElseIf intHeatingType = 3 Then
                    dblValue = 19.76
                ElseIf intHeatingType = 4 Then
                    dblValue = 20.21
                ElseIf intHeatingType = 5 Then
                    dblValue = 20.66  'extrapolation of pg 180
                End If
            End If
        End If

        If fContinue Then
            'now find next biggest match 
            strFilter = "HLP > " & CStr(dblHLP)
            ' Ascending order puts the nearest larger HLP first, matching the descending search
            ' for the lower point.
            strOrderBy = "HLP"

            'try find the first line that corresponds to a HLP value greater than the dblHLP value given
            fOK = sqlFindFields(strTable, strFields, varValues, strFilter, strOrderBy)

            If fOK Then
                dblHLP2 = CDbl(varValues(0))
                dblTemp2 = CDbl(varValues(1))

            Else
                ' Finding no larger row means dblHLP is above the table. A constant replaces
                ' interpolation, and the lower point found earlier is discarded.
                fContinue = False


                'no greater value can be found. Use extrapolation
                If intHeatingType = 1 Then
                    dblValue = 17.78
                ElseIf intHeatingType = 2 Then
                    dblValue = 18.44
                ElseIf intHeatingType = 3 Then
                    dblValue = 19.1
                ElseIf intHeatingType = 4 Then
                    dblValue = 19.76
                ElseIf intHeatingType = 5 Then
                    dblValue = 20.42  'extrapolation of pg 180
                End If
            End If
        End If

        ' Interpolation runs only when both bracketing rows were found and no exact row was.
        If fContinue Then
            'do interpolation
            dblValue = InterPolate(dblHLP1, dblHLP2, dblHLP, dblTemp1, dblTemp2)
        End If

        'exit the function
        GetMeanInternalTemperature = dblValue

    End Function


    'RdSAP7
    Private Function GetMeanInternalTemperatureCogen(ByVal dblHLP As Double, ByVal intHoursOfOperation As Integer) As Double
        ' Uses the same exact, lower, upper and interpolate steps as GetMeanInternalTemperature on
        ' the same table, but reads a column chosen by hours of operation. For example, 16 reads
        ' "T16".
        Dim strFields(1) As String
        Dim varValues(1) As Object
        Dim dblValue As Double
        Dim fContinue As Boolean
        Dim varResult As Object
        Dim strTable As String
        Dim strField As String
        Dim strFilter As String
        Dim strOrderBy As String
        Dim fOK As Boolean

        Dim dblHLP1 As Double
        Dim dblHLP2 As Double
        Dim dblTemp1 As Double
        Dim dblTemp2 As Double

        strFields(0) = "HLP"
        strFields(1) = "T" & CStr(intHoursOfOperation)

        varResult = Nothing
        fContinue = True
        dblValue = 0.0#

        'try exact matches first of all
        strTable = "983 RdSAP2005-SAP - Mean Internal Temperature"
        strField = "T" & CStr(intHoursOfOperation)
        strFilter = "HLP = " & CStr(dblHLP)
        strOrderBy = vbNullString
        ' An exact HLP match ends the search with that row's value.
        fOK = sqlFindField(strTable, strField, varResult, strFilter, strOrderBy)

        If fOK Then
            'exact match found
            fContinue = False
            dblValue = CDbl(varResult)
        End If

        If fContinue Then

            'if no exact match found then find smaller value
            strFilter = "HLP < " & CStr(dblHLP)
            strOrderBy = "HLP DESC"

            'try find the first line that corresponds to a HLP value less than the dblHLP value given
            fOK = sqlFindFields(strTable, strFields, varValues, strFilter, strOrderBy)

            If fOK Then
                dblHLP1 = CDbl(varValues(0))
                dblTemp1 = CDbl(varValues(1))
            Else
                ' Only 24, 16 and 9 hours have end values. Any other hours value gives 0 when
                ' dblHLP lies outside the table.
                fContinue = False

                'no smaller value can be found. Use extrapolation
                If intHoursOfOperation = 24 Then
                    dblValue = 21
                ElseIf intHoursOfOperation = 16 Then
                    dblValue = 19.63
                ElseIf intHoursOfOperation = 9 Then
                    dblValue = 18.58
                End If
            End If
        End If

        If fContinue Then
            'now find next biggest match 
            strFilter = "HLP > " & CStr(dblHLP)
            strOrderBy = "HLP"

            'try find the first line that corresponds to a HLP value greater than the dblHLP value given
            fOK = sqlFindFields(strTable, strFields, varValues, strFilter, strOrderBy)

            If fOK Then
                dblHLP2 = CDbl(varValues(0))
                dblTemp2 = CDbl(varValues(1))

            Else
                fContinue = False


                'no greater value can be found. Use extrapolation
                If intHoursOfOperation = 24 Then
                    ' For 24 hours the end values are 21 both below and above the table, so the
                    ' result does not depend on HLP outside the table.
                    dblValue = 21
                ElseIf intHoursOfOperation = 16 Then
                    dblValue = 18.93
                ElseIf intHoursOfOperation = 9 Then
                    dblValue = 17.32
                End If
            End If
        End If

        If fContinue Then
            'do interpolation
            dblValue = InterPolate(dblHLP1, dblHLP2, dblHLP, dblTemp1, dblTemp2)
        End If

        'exit the function
        GetMeanInternalTemperatureCogen = dblValue

    End Function


    ''' <summary>
    ''' Returns True only if the update ran. When no row has FuelType "Energy Cost Deflator",
    ''' nothing is written and False is returned.
    ''' </summary>
    Public Function SetEnergyCostDeflator(ByVal dblEnergyCostDeflator As Double) As Boolean
        Dim strFilter As String
        Dim strFields As String
        Dim fOK As Boolean

        fOK = False

        'check that record exists
        strFilter = "FuelType = " & sqlText("Energy Cost Deflator")
        If sqlHasRecords("983 RdSAP2005-SAP - Fuel Prices", strFilter) Then


            ' The number goes into the SET clause as text through CStr.
            strFields = "EnergyCostDeflator = " & CStr(dblEnergyCostDeflator)
            fOK = sqlUpdate("983 RdSAP2005-SAP - Fuel Prices", strFields, strFilter, Nothing)

        End If

        SetEnergyCostDeflator = fOK

    End Function


    ''' <summary>
    ''' Adds one window's solar gain to the running total for its orientation. It sets that
    ''' orientation's flux, g-value and frame factor, so the last window processed decides those
    ''' stored values. The gain is Factor × area × flux × zeta × g × FF, where Factor is read from
    ''' the fields and must already be set. For example, for South with Factor 1, area 2, g 0.76 and
    ''' FF 0.7, the gain is 2 × 72 × 0.9 × 0.76 × 0.7 ≈ 68.95.
    ''' </summary>
    Private Function GetSolarFlux(ByRef Calculations As PhaseOutputs, _
                                  ByVal strOrientation As String, _
                                  ByVal strConstruction As String, _
                                  ByVal strFrame As String, _
                                  ByVal strCoating As String, _
                                  ByVal dblSolarTransmittanceFactor As Double, ByVal dblArea As Double, ByVal strSource As String) As Boolean


        Dim dblG As Double
        Dim dblFF As Double
        Dim dblZeta As Double
        Dim fOK As Boolean

        'this function analyses the orientation of windows and calculates the total solar flux field

        'check that an orientation has been given
        fOK = True

        'if direct solar transmittance factor has been provided then use it
        If dblSolarTransmittanceFactor <> 0 Then
            ' A nonzero supplied factor always takes priority. Zero means "not given", so the
            ' table value from construction and coating is used.
            dblG = dblSolarTransmittanceFactor
        Else
            dblG = GetSolarTransmittanceFactor(strConstruction, strCoating)
        End If

        'convert into zeta
        If strConstruction = "Curtain Walling" Then
            ' Curtain walling is tested before the source here, whereas GetSolarFluxSummer tests
            ' the source first. A BFRC curtain-walling unit therefore gets zeta 0.9 here and 1.0
            ' there.
            dblFF = 1.0#
            dblZeta = 0.9
        Else
            If strSource = WINDOW_SOURCE_BFRC Then
                dblFF = 1.0#
                dblZeta = 1.0#
            Else
                'standard units
                dblFF = GetFrameFactor(strFrame)
                ' An unrecognised frame gives 0 from GetFrameFactor, which makes this window's
                ' gain 0.
                dblZeta = 0.9
            End If
        End If

        Select Case strOrientation
            Case "North"
                Calculations.dblField56Flux = 29.0#
                Calculations.dblField56G = dblG
                Calculations.dblField56FF = dblFF
                Calculations.dblField56 = Calculations.dblField56 + _
                    Calculations.dblField56Factor * dblArea * _
                    Calculations.dblField56Flux * dblZeta * _
                    Calculations.dblField56G * Calculations.dblField56FF
                Calculations.dblField56Area = Calculations.dblField56Area + dblArea

            Case "North east"
                Calculations.dblField57Flux = 34.0#
                Calculations.dblField57G = dblG
                Calculations.dblField57FF = dblFF
                Calculations.dblField57 = Calculations.dblField57 + _
                    Calculations.dblField57Factor * dblArea * _
                    Calculations.dblField57Flux * dblZeta * _
                    Calculations.dblField57G * Calculations.dblField57FF
                Calculations.dblField57Area = Calculations.dblField57Area + dblArea

            Case "East"
                Calculations.dblField58Flux = 48.0#
                Calculations.dblField58G = dblG
                Calculations.dblField58FF = dblFF
                Calculations.dblField58 = Calculations.dblField58 + _
                    Calculations.dblField58Factor * dblArea * _
                    Calculations.dblField58Flux * dblZeta * _
                    Calculations.dblField58G * Calculations.dblField58FF
                Calculations.dblField58Area = Calculations.dblField58Area + dblArea

            Case "South east"
                Calculations.dblField59Flux = 64.0#
                Calculations.dblField59G = dblG
                Calculations.dblField59FF = dblFF
                Calculations.dblField59 = Calculations.dblField59 + _
                    Calculations.dblField59Factor * dblArea * _
                    Calculations.dblField59Flux * dblZeta * _
                    Calculations.dblField59G * Calculations.dblField59FF

                Calculations.dblField59Area = Calculations.dblField59Area + dblArea

            Case "South"
                Calculations.dblField60Flux = 72.0#
                Calculations.dblField60G = dblG
                Calculations.dblField60FF = dblFF
                Calculations.dblField60 = Calculations.dblField60 + _
                    Calculations.dblField60Factor * dblArea * _
                    Calculations.dblField60Flux * dblZeta * _
                    Calculations.dblField60G * Calculations.dblField60FF

                Calculations.dblField60Area = Calculations.dblField60Area + dblArea

            Case "South west"
                Calculations.dblField61Flux = 64.0#
                Calculations.dblField61G = dblG
                Calculations.dblField61FF = dblFF
                Calculations.dblField61 = Calculations.dblField61 + _
                    Calculations.dblField61Factor * dblArea * _
                    Calculations.dblField61Flux * dblZeta * _
                    Calculations.dblField61G * Calculations.dblField61FF

                Calculations.dblField61Area = Calculations.dblField61Area + dblArea

            ' "Unknown" shares the West flux and totals.
            Case "West", "Unknown"

                'treat unknown as west
                Calculations.dblField62Flux = 48.0#
                Calculations.dblField62G = dblG
                Calculations.dblField62FF = dblFF
                Calculations.dblField62 = Calculations.dblField62 + _
                    Calculations.dblField62Factor * dblArea * _
                    Calculations.dblField62Flux * dblZeta * _
                    Calculations.dblField62G * Calculations.dblField62FF
                Calculations.dblField62Area = Calculations.dblField62Area + dblArea

            Case "North west"
                Calculations.dblField63Flux = 34.0#
                Calculations.dblField63G = dblG
                Calculations.dblField63FF = dblFF
                Calculations.dblField63 = Calculations.dblField63 + _
                    Calculations.dblField63Factor * dblArea * _
                    Calculations.dblField63Flux * dblZeta * _
                    Calculations.dblField63G * Calculations.dblField63FF
                Calculations.dblField63Area = Calculations.dblField63Area + dblArea

            Case Else
                ' An unmatched orientation adds nothing to any total. It sets the shared error
                ' message and returns False.
                strErrorMessage = "Invalid Window Orientation"
                fOK = False

        End Select

        GetSolarFlux = fOK


    End Function

    'rdsap7 - no table 6d for flat roof windows
    Private Sub RDGetSolarFluxRooflight(ByRef Calculations As PhaseOutputs, ByVal strConstruction As String, ByVal strFrame As String, ByVal strCoating As String, ByVal dblArea As Double)
        ' Handles rooflights without an orientation choice, using a fixed factor of 1, flux 75 and
        ' zeta 0.9. It always uses the table g-value and frame factor, with no supplied-factor or
        ' BFRC option. For example, area 1, g 0.76 and FF 0.7 add 75 × 0.9 × 0.76 × 0.7 ≈ 35.91 to
        ' field 64.
        Dim dblFacto As Double
        Dim dblG As Double
        Dim dblFF As Double
        Dim dblFlux As Double
        Dim dblZeta As Double

        'set factor = 1.0
        dblFacto = 1.0#

        'set flux to 75W/m2 for summer period
        dblFlux = 75.0#
        dblG = GetSolarTransmittanceFactor(strConstruction, strCoating)
        dblFF = GetFrameFactor(strFrame)
        dblZeta = 0.9

        ' The factor is written here rather than read, unlike the orientation fields in
        ' GetSolarFlux.
        Calculations.dblField64Factor = dblFacto
        Calculations.dblField64Flux = dblFlux
        Calculations.dblField64G = dblG
        Calculations.dblField64FF = dblFF
        Calculations.dblField64 = Calculations.dblField64 + Calculations.dblField64Factor * dblArea * dblFlux * dblZeta * dblG * dblFF
        Calculations.dblField64Area = Calculations.dblField64Area + dblArea

    End Sub

    'gets solar flux for use in summer calculations
    Private Function GetSolarFluxSummer(ByVal strOrientation As String, _
                                        ByVal strConstruction As String, _
                                        ByVal strFrame As String, _
                                        ByVal strCoating As String, _
                                        ByVal dblSolarTransmittanceFactor As Double, _
                                        ByVal dblArea As Double, _
                                        ByVal strSource As String, _
                                        ByVal dblZSummer As Double, _
                                        ByRef dblS As Double, _
                                        ByRef dblG As Double, _
                                        ByRef dblFF As Double, _
                                        ByRef dblGSummerSolar As Double) As Boolean

        ' Results come back through the ByRef flux, g-value, frame factor and gain, and the return
        ' value only reports whether the orientation was recognised. For example, East with area
        ' 1.5, g 0.76, FF 0.7 and a summer factor of 1 gives 0.9 × 1.5 × 109 × 0.76 × 0.7 ≈ 78.28.
        Dim dblZeta As Double
        Dim fOK As Boolean

        'this function analyses the orientation of windows and calculates the total solar flux field

        'check that an orientation has been given
        fOK = True

        'get G-value
        If dblSolarTransmittanceFactor <> 0 Then
            dblG = dblSolarTransmittanceFactor
        Else
            dblG = GetSolarTransmittanceFactor(strConstruction, strCoating)
        End If

        ' The BFRC source is checked first, so it wins over curtain walling here.
        If strSource = WINDOW_SOURCE_BFRC Then
            dblFF = 1.0#
            dblZeta = 1.0#
        Else
            If strConstruction = "Curtain Walling" Then
                dblFF = 1.0#
                dblZeta = 0.9
            Else
                dblFF = GetFrameFactor(strFrame)
                dblZeta = 0.9
            End If
        End If

        Select Case strOrientation
            Case "North"
                dblS = 75.0#


            Case "North east"
                dblS = 89.0#

            Case "East"

                dblS = 109.0#

            Case "South east"
                dblS = 112.0#

            Case "South"
                dblS = 107.0#

            Case "South west"
                dblS = 112.0#

            Case "West", "Unknown"

                'treat unknown as West
                dblS = 109.0#

            Case "North west"
                dblS = 89.0#

            ' These two extra cases exist only on the summer path. GetSolarFlux rejects them as
            ' invalid orientations.
            Case "Inside 30 degrees of North"
                dblS = 75.0#

            Case "Outside 30 degrees of North"
                dblS = 187.0#

            Case Else
                ' On an unmatched orientation dblS keeps whatever the caller passed in, and the
                ' gain below is still computed from it.
                strErrorMessage = "Invalid Window Orientation"
                fOK = False

        End Select

        dblGSummerSolar = dblZeta * dblArea * dblS * dblG * dblFF * dblZSummer

        GetSolarFluxSummer = fOK

    End Function

    ''' <summary>
    ''' Returns the SolarTransmittanceFactor given the glazing and coating type
    ''' </summary>
    ''' <param name="varConstruction">Glazing, from window or door</param>
    ''' <param name="varCoating">Coating</param>
    Public Function GetSolarTransmittanceFactor(ByVal varConstruction As Object, ByVal varCoating As Object) As Double

        ' Plain double and triple units need an exact name. Low-E units are matched through
        ' Contains and then depend on the coating. A low-E unit whose coating is not Soft, Hard or
        ' Unknown, including empty, returns 0, as does any unlisted construction.
        Dim dblValue As Double
        Dim strCoating As String, strConstruction As String

        ' NullToZLS is applied to both inputs before any comparison, so the checks below work on
        ' text.
        strConstruction = NullToZLS(varConstruction)
        strCoating = NullToZLS(varCoating)

        If strConstruction = "Sgl glazed" Then
            dblValue = 0.85
        ElseIf Contains(strConstruction, "Dbl glazed, air filled, low-E") Or _
               Contains(strConstruction, "Dbl glazed, argon filled, low-E") Then
            If strCoating = "Soft" Then
                dblValue = 0.63
            ElseIf strCoating = "Hard" Or strCoating = "Unknown" Then
                dblValue = REFERENCE_WINDOW_GVALUE
            End If
        ElseIf strConstruction = "Dbl glazed, air filled" Or strConstruction = "Dbl glazed, argon filled" Then
            dblValue = 0.76
        ElseIf Contains(strConstruction, "Triple glazed, air filled, low-E") Or _
               Contains(strConstruction, "Triple glazed, argon filled, low-E") Then
            If strCoating = "Soft" Then
                dblValue = 0.57
            ElseIf strCoating = "Hard" Or strCoating = "Unknown" Then
                dblValue = 0.64
            End If
        ElseIf strConstruction = "Triple glazed, air filled" Or strConstruction = "Triple glazed, argon filled" Then
            dblValue = 0.68
        Else
            dblValue = 0.0#
        End If

        Return dblValue

    End Function

    Private Function GetFrameFactor(ByVal strFrame As String) As Double

        ' Wood and UPVC give 0.7 and any frame matched by Contains "Metal" gives 0.8. Everything
        ' else gives 0, which zeroes the solar gain for that window.
        Dim dblValue As Double

        If strFrame = "Wood" Then
            dblValue = 0.7
        ElseIf Contains(strFrame, "Metal") Then
            dblValue = 0.8
        ElseIf strFrame = "UPVC" Then
            dblValue = 0.7
        Else
            dblValue = 0.0#
        End If

        GetFrameFactor = dblValue

    End Function


    Public Function GetWindowUValueSAP(ByVal strConstruction As String, ByVal strFrame As String, ByVal strAirGap As String, ByVal strCoating As String, ByVal intInstance As Integer, ByVal lngPage As Long) As Double

        ' All four columns must match. The U-value is the UValue column plus
        ' ThermalBreakWindowAdjustment.
        Dim dblValue As Double
        Dim arrFields(1) As String
        Dim arrData(1) As Object
        Dim strFilter As String

        arrFields(0) = "UValue"
        arrFields(1) = "ThermalBreakWindowAdjustment"

        strFilter = vbNullString
        strFilter = strFilter & "GlazingType = " & sqlText(strConstruction) & " AND "
        strFilter = strFilter & "FrameType = " & sqlText(strFrame) & " AND "
        strFilter = strFilter & "AirGap = " & sqlText(strAirGap) & " AND "
        strFilter = strFilter & "Coating = " & sqlText(strCoating)

        If sqlFindFields("983 RdSAP2005-SAP - Windows", arrFields, arrData, strFilter, Nothing) Then
            dblValue = arrData(0) + arrData(1)
        Else
            dblValue = 0.0#

            ' On a miss the method returns 0 and fills the shared error fields with the instance
            ' number; instance 2, for example, names "WindowType2Construction". It also records
            ' the page and clears fOkToContinue.
            strErrorMessage = "Invalid Combination of Window " & CStr(intInstance) & " Glazing, Frame, Air Gap and Coating"
            strErrorFieldName = "WindowType" & CStr(intInstance) & "Construction"
            strErrorValue = strErrorMessage
            lngErrorPageIndex = lngPage
            fOkToContinue = False
        End If

        GetWindowUValueSAP = dblValue

    End Function


    Public Function GetWindowUValue(ByVal varConstruction As Object, ByVal varFrame As Object, ByVal varAirGap As Object, ByVal varCoating As Object, ByVal fRoofLight As Boolean) As Double

        ' Uses the same four-column match as GetWindowUValueSAP. A rooflight adds both rooflight
        ' adjustments to UValue, and anything else adds only the window thermal-break adjustment.
        ' A miss returns 0 without setting any error fields.
        Dim dblValue As Double
        Dim arrFields(3) As String
        Dim arrData(3) As Object
        Dim strFilter As String

        arrFields(0) = "UValue"
        arrFields(1) = "RooflightAdjustment"
        arrFields(2) = "ThermalBreakRooflightAdjustment"
        arrFields(3) = "ThermalBreakWindowAdjustment"

        ShowHourglass(True)
        dblValue = 0.0#
        strFilter = vbNullString
        strFilter = strFilter & "GlazingType = " & sqlText(NullToZLS(varConstruction)) & " AND "
        strFilter = strFilter & "FrameType = " & sqlText(NullToZLS(varFrame)) & " AND "
        strFilter = strFilter & "AirGap = " & sqlText(NullToZLS(varAirGap)) & " AND "
        strFilter = strFilter & "Coating = " & sqlText(NullToZLS(varCoating))

        If sqlFindFields("983 RdSAP2005-SAP - Windows", arrFields, arrData, strFilter, Nothing) Then
            If fRoofLight Then
                dblValue = arrData(0) + arrData(1) + arrData(2)
            Else
                dblValue = arrData(0) + arrData(3)
            End If
        End If

        ShowHourglass(False)
        GetWindowUValue = dblValue

    End Function


    Public Function GetDoorUValue(ByVal varConstruction As Object, ByVal varFrame As Object, ByVal varAirGap As Object, ByVal varCoating As Object, ByVal fHalfGlazed As Boolean) As Double

        ' Looks up the glazed part the same way as a window. A half-glazed door averages it with
        ' the solid wooden door row; for example, values of 2.8 and 3.0 would give 2.9.
        Dim dblValue As Double
        Dim dblGlazed As Double
        Dim arrFields(1) As String
        Dim arrData(1) As Object
        Dim dblDoor As Object
        Dim strFilter As String

        arrFields(0) = "UValue"
        arrFields(1) = "ThermalBreakWindowAdjustment"

        dblDoor = Nothing
        dblValue = 0.0#
        strFilter = vbNullString
        strFilter = strFilter & "GlazingType = " & sqlText(NullToZLS(varConstruction)) & " AND "
        strFilter = strFilter & "FrameType = " & sqlText(NullToZLS(varFrame)) & " AND "
        strFilter = strFilter & "AirGap = " & sqlText(NullToZLS(varAirGap)) & " AND "
        strFilter = strFilter & "Coating = " & sqlText(NullToZLS(varCoating))
        If sqlFindFields("983 RdSAP2005-SAP - Windows", arrFields, arrData, strFilter, Nothing) Then

            dblGlazed = arrData(0) + arrData(1)

            If fHalfGlazed Then
                strFilter = vbNullString
                strFilter = strFilter & "GlazingType = 'Solid wooden door' AND "
                strFilter = strFilter & "FrameType = 'Wood' AND "
                strFilter = strFilter & "AirGap = 'N/A' AND "
                strFilter = strFilter & "Coating = 'N/A'"
                ' If the solid-door row is missing, the result is 0 even though the glazed value
                ' was found.
                If sqlFindField("983 RdSAP2005-SAP - Windows", "UValue", dblDoor, strFilter, Nothing) Then
                    dblValue = 0.5 * (dblGlazed + dblDoor)
                Else
                    dblValue = 0.0#
                End If
            Else
                dblValue = dblGlazed
            End If

        End If


        GetDoorUValue = dblValue

    End Function


    Public Function GetPrimaryFuelType(ByVal strPrimaryHeatingFuel As String) As String
        ' Converts the heating-fuel names listed to the fuel names used elsewhere. Any other name,
        ' empty included, passes through unchanged. Matching ignores case, but the mapped output
        ' always uses the fixed spelling.
        Dim strPrimaryFuel As String

        strPrimaryFuel = vbNullString

        If strPrimaryHeatingFuel = "Wood pellets" Then
            strPrimaryFuel = "Wood pellets (main heating)"
        ElseIf strPrimaryHeatingFuel = "Electricity (7-hour off-peak)" Then
            strPrimaryFuel = "Electricity (7-hour off-peak)"
        ElseIf strPrimaryHeatingFuel = "Electricity (10-hour off-peak)" Then
            strPrimaryFuel = "Electricity (10-hour off-peak)"
        ElseIf strPrimaryHeatingFuel = "Electricity (24-hour)" Then
            strPrimaryFuel = "Electricity (24 hour heating tariff)"
        ElseIf strPrimaryHeatingFuel = "Electricity (standard)" Then
            strPrimaryFuel = "Electricity (standard tariff)"
        Else
            strPrimaryFuel = strPrimaryHeatingFuel
        End If

        GetPrimaryFuelType = strPrimaryFuel

    End Function

End Class
