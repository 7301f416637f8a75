Option Compare Text
Option Explicit On

''' <summary>
''' The SAP 2009 worksheet (SAP 2009 version 9.90, sections 1-13, UK average climate of
''' Appendix U). Inputs come from SAP2009Data, every box is written to the results type a under
''' its worksheet number, and the ratings are written back to SAP2009Data.
''' </summary>
Partial Public Class SAP2009Calculations

#Region " Tables "
    ''' <summary>
    ''' Days in each month from January at index 0. Every monthly loop indexes these tables by m = 0
    ''' to 11, and February always has 28 days, so day-weighted annual shares divide by 365.
    ''' </summary>
    Private Shared ReadOnly aDays() As Integer = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    ' Table 1c/1d: hot water use factor and temperature rise of the water.
    Private Shared ReadOnly aHWFactor() As Double = {1.1, 1.06, 1.02, 0.98, 0.94, 0.9, 0.9, 0.94, 0.98, 1.02, 1.06, 1.1}
    ''' <summary>
    ''' Temperature rise of the hot water in kelvin for each month. Box (45) multiplies it by 4.19,
    ''' the specific heat of water in kJ per litre per kelvin, and divides by 3600 to get kWh.
    ''' </summary>
    Private Shared ReadOnly aHWRise() As Double = {41.2, 41.4, 40.1, 37.6, 36.4, 33.9, 30.4, 33.4, 33.5, 36.3, 39.4, 39.9}
    ' Appendix U, UK average: external temperature (U1), wind speed (U2), horizontal solar (U3), declination.
    Private Shared ReadOnly aTExt() As Double = {4.3, 4.9, 6.5, 8.9, 11.7, 14.6, 16.6, 16.4, 14.1, 10.6, 7.1, 4.2}
    ''' <summary>
    ''' Monthly wind speed in m/s. Box (22a) divides it by 4 to give the wind factor, so January's
    ''' 5.1 gives 1.275.
    ''' </summary>
    Private Shared ReadOnly aWind() As Double = {5.1, 5.0, 4.9, 4.4, 4.3, 3.8, 3.8, 3.7, 4.0, 4.3, 4.5, 4.7}
    ''' <summary>
    ''' Monthly solar flux on a horizontal surface in W/m². SolarFlux scales it for the pitch and
    ''' orientation of each collecting surface.
    ''' </summary>
    Private Shared ReadOnly aSolarH() As Double = {26, 54, 96, 150, 192, 200, 189, 157, 115, 66, 33, 21}
    ''' <summary>
    ''' Solar declination in degrees for each month. SolarFlux subtracts it from the latitude to
    ''' form the cos(latitude − declination) term of the U3 polynomial.
    ''' </summary>
    Private Shared ReadOnly aDeclination() As Double = {-20.7, -12.8, -1.8, 9.8, 18.8, 23.1, 21.2, 13.7, 2.9, -8.7, -18.4, -23.0}
    ''' <summary>
    ''' Latitude in degrees for the UK average climate, used only by SolarFlux.
    ''' </summary>
    Private Const dblLatitude As Double = 53.5
    ' Table U5: k1..k9 for North, NE/NW, E/W, SE/SW, South.
    Private Shared ReadOnly aK(,) As Double = {
        {26.3, 0.165, 1.44, -2.95, -0.66},
        {-38.5, -3.68, -2.36, 2.89, -0.106},
        {14.8, 3.0, 1.07, 1.17, 2.93},
        {-16.5, 6.38, -0.514, 5.67, 3.63},
        {27.3, -4.53, 1.89, -3.54, -0.374},
        {-11.9, -0.405, -1.64, -4.28, -7.4},
        {-1.06, -4.38, -0.542, -2.72, -2.71},
        {0.0872, 4.89, -0.757, -0.25, -0.991},
        {-0.191, -1.99, 0.604, 3.07, 4.59}}
    ''' <summary>
    ''' Multiplies the total yearly cost before it is divided by (TFA + 45) in box (257). For
    ''' example, a cost of £600 and a TFA of 80 m² give 0.47 × 600 / 125 = 2.256.
    ''' </summary>
    Private Const ENERGY_COST_DEFLATOR As Double = 0.47
#End Region

#Region " Fuel data (SAP 2009 Table 12) "
    ''' <summary>
    ''' Table 12 factors of one fuel. Being a structure, each GetFuelFactors result is a separate
    ''' value, so a caller can change its copy without touching any other.
    ''' </summary>
    Public Structure FuelFactors
        Public Price As Double          ' p/kWh
        Public StandingCharge As Double ' £/year
        Public CO2 As Double            ' kg/kWh
        ''' <summary>
        ''' Primary energy factor, multiplied by delivered kWh to give the primary energy boxes of
        ''' sections 13a and 13b.
        ''' </summary>
        Public Primary As Double        ' primary energy factor
    End Structure

    ''' <summary>
    ''' Builds a FuelFactors from its four values, taken in the order price, standing charge, CO2
    ''' and primary energy. This keeps each row of the fuel table on one line.
    ''' </summary>
    Private Shared Function Fuel(ByVal dblPrice As Double, ByVal dblStanding As Double, ByVal dblCO2 As Double, ByVal dblPE As Double) As FuelFactors
        Dim f As FuelFactors
        f.Price = dblPrice : f.StandingCharge = dblStanding : f.CO2 = dblCO2 : f.Primary = dblPE
        Return f
    End Function

    ''' <summary>SAP 2009 Table 12 prices, emission and primary energy factors of a fuel.</summary>
    Public Function GetFuelFactors(ByVal strFuel As String) As FuelFactors
        ' Every branch below assigns f, so the structure is never returned with its default zeros.
        Dim f As FuelFactors
        ' With Option Compare Text these equality tests ignore case. The order of the branches
        ' matters because the first match wins: the Special Condition 18 and bottled LPG names
        ' must come before the general LPG test, or they would take the 5.73 p/kWh bulk LPG price.
        If strFuel = "Gas" Or strFuel = "Mains gas" Then
            f = Fuel(3.1, 106, 0.198, 1.02)
        ElseIf strFuel = "LPG (subject to Special Condition 18)" Then
            f = Fuel(3.1, 106, 0.245, 1.06)
        ElseIf strFuel = "Bottled LPG" Then
            f = Fuel(7.21, 0, 0.245, 1.06)
        ElseIf strFuel = "LPG" Or strFuel = "LNG" Or Contains(strFuel, "LPG") Then
            f = Fuel(5.73, 70, 0.245, 1.06)
        ElseIf strFuel = "Oil" Or Contains(strFuel, "Heating oil") Or strFuel = "Mineral oil or liquid biofuel" Then
            f = Fuel(4.06, 0, 0.274, 1.06)
        ElseIf strFuel = "B30K" Then
            f = Fuel(4.06, 0, 0.208, 1.06)
        ElseIf Contains(strFuel, "Biodiesel") Or Contains(strFuel, "Rapeseed") Or Contains(strFuel, "Bioethanol") Then
            f = Fuel(5.7, 0, 0.047, 1.18)
        ElseIf strFuel = "House coal" Then
            f = Fuel(2.97, 0, 0.301, 1.0)
        ElseIf Contains(strFuel, "Anthracite") Then
            f = Fuel(2.86, 0, 0.318, 1.0)
        ElseIf Contains(strFuel, "Smokeless") Then
            f = Fuel(3.96, 0, 0.347, 1.2)
        ElseIf Contains(strFuel, "Wood logs") Then
            f = Fuel(4.23, 0, 0.008, 1.1)
        ElseIf Contains(strFuel, "Wood pellets") Then
            f = Fuel(5.23, 0, 0.028, 1.1)
        ElseIf Contains(strFuel, "Wood chips") Then
            f = Fuel(2.68, 0, 0.009, 1.1)
        ElseIf Contains(strFuel, "Dual fuel") Then
            f = Fuel(3.61, 0, 0.206, 1.1)
        ElseIf strFuel = Fuel_7L Then
            f = Fuel(4.46, 24, 0.517, 2.92)
        ElseIf strFuel = Fuel_7H Then
            f = Fuel(12.67, 24, 0.517, 2.92)
        ElseIf strFuel = Fuel_10L Then
            f = Fuel(6.95, 23, 0.517, 2.92)
        ElseIf strFuel = Fuel_10H Then
            f = Fuel(12.2, 23, 0.517, 2.92)
        ElseIf strFuel = Fuel_24 Then
            f = Fuel(6.17, 70, 0.517, 2.92)
        ElseIf Contains(strFuel, "Electricity") Then
            f = Fuel(11.46, 0, 0.517, 2.92)
        ElseIf Contains(strFuel, "Heat from") Or Contains(strFuel, "Community") Then
            f = Fuel(3.78, 106, 0.198, 1.02)
        Else
            f = Fuel(3.1, 106, 0.198, 1.02)
        End If
        ' The latest prices, where the product database holds them, replace the Table 12 prices.
        If UseLatestFuelPrices And sqlGetConnectionString() <> vbNullString Then
            ' The field names line up with aValues indices 0 to 2. The primary energy factor is
            ' never taken from the database; it always stays at the Table 12 value.
            Dim aNames() As String = {"UnitPrice", "AdditionalPrice", "CO2Emissions"}
            Dim aValues(2) As Object
            ' The row is looked up by the exact fuel name. When no row is found, all the Table 12
            ' values above stay in force.
            If sqlFindFields("Product_FuelPrices", aNames, aValues, "FuelType = " & sqlText(strFuel)) Then
                ' NullToDouble falls back to the table value, so a null column replaces nothing
                ' and the other columns still apply.
                f.Price = NullToDouble(aValues(0), f.Price)
                f.StandingCharge = NullToDouble(aValues(1), f.StandingCharge)
                f.CO2 = NullToDouble(aValues(2), f.CO2)
            End If
        End If
        Return f
    End Function

    ''' <summary>The fuel of the electricity at the low or high rate of the tariff.</summary>
    Public Function ElectricityFuel(ByVal strTariff As String, ByVal fLowRate As Boolean) As String
        ' Seven-hour and ten-hour tariffs split into low and high rates. The 24-hour tariff has a
        ' single fuel whatever fLowRate is. Any other tariff, including an empty one, returns
        ' Fuel_Standard and ignores fLowRate.
        If strTariff = Tariff_7 Then Return If(fLowRate, Fuel_7L, Fuel_7H)
        If strTariff = Tariff_10 Then Return If(fLowRate, Fuel_10L, Fuel_10H)
        If strTariff = Tariff_24 Then Return Fuel_24
        Return Fuel_Standard
    End Function
#End Region

#Region " Ratings (SAP 2009 section 11 and 14) "
    ''' <summary>SAP value from the energy cost factor (258).</summary>
    Public Shared Function SAPFromECF(ByVal dblECF As Double) As Double
        ' The two branches meet at ECF 3.5: 100 − 13.95 × 3.5 = 51.18 and 117 − 121 × log10(3.5) =
        ' 51.17. For example, ECF 2.256 gives 68.5. Above an ECF of about 9.3 the result is
        ' negative; the rating is clamped to 1 later.
        If dblECF >= 3.5 Then Return 117 - 121 * Math.Log10(dblECF)
        Return 100 - 13.95 * dblECF
    End Function

    ''' <summary>Environmental impact value from the carbon factor CF = CO2 / (TFA + 45).</summary>
    Public Shared Function EIFromCF(ByVal dblCF As Double) As Double
        ' The branches join at CF 28.3: the linear formula gives 100 − 1.34 × 28.3 = 62.08, and
        ' the log formula gives 200 − 95 × log10(28.3) = 62.08.
        If dblCF >= 28.3 Then Return 200 - 95 * Math.Log10(dblCF)
        Return 100 - 1.34 * dblCF
    End Function

    ''' <summary>Assumed occupancy N from total floor area (Table 1b).</summary>
    Public Shared Function Occupancy(ByVal dblTFA As Double) As Double
        ' Small dwellings get exactly one occupant. For example, a TFA of 80 m² gives 66.1² ×
        ' 0.000349 = 1.525, then 1.76 × (1 − e^−1.525) = 1.377, plus 0.0013 × 66.1 = 0.086, so N =
        ' 2.463.
        If dblTFA <= 13.9 Then Return 1
        Return 1 + 1.76 * (1 - Math.Exp(-0.000349 * (dblTFA - 13.9) ^ 2)) + 0.0013 * (dblTFA - 13.9)
    End Function

    ''' <summary>Utilisation factor of gains (Table 9a).</summary>
    Public Shared Function UtilisationFactor(ByVal dblGains As Double, ByVal dblLoss As Double, ByVal dblTau As Double) As Double
        ' A loss of zero or less, or gains of zero or less, give a factor of 1. The exponent a = 1
        ' + tau/15, so a tau of 30 hours gives a = 3. With gains of 500 W against a loss of 1000
        ' W, gamma = 0.5 and the factor is 0.875 / 0.9375 = 0.933.
        If dblLoss <= 0 Then Return 1
        Dim gamma As Double = dblGains / dblLoss
        Dim aa As Double = 1 + dblTau / 15
        If gamma <= 0 Then Return 1
        ' At gamma = 1 the general formula would be 0/0, so its limit a/(a+1) is used instead. For
        ' a = 3 this gives 0.75.
        If Math.Abs(gamma - 1) < 0.000001 Then Return aa / (aa + 1)
        Return (1 - gamma ^ aa) / (1 - gamma ^ (aa + 1))
    End Function

    ''' <summary>Solar flux (W/m²) on a surface of orientation index (0 N .. 4 S) and pitch, month m (Appendix U3).</summary>
    Public Shared Function SolarFlux(ByVal intOrientation As Integer, ByVal dblPitch As Double, ByVal m As Integer) As Double
        ' The pitch is converted to radians, and the polynomial variable is sin(pitch/2). A
        ' vertical window gives s = 0.7071. A horizontal surface gives s = 0, which leaves A = B =
        ' 0 and C = 1, returning the horizontal flux unchanged.
        Dim p As Double = dblPitch * Math.PI / 180
        Dim s As Double = Math.Sin(p / 2)
        ' Clamps the index to the five Table U5 columns, so an out-of-range orientation reads
        ' North or South.
        Dim o As Integer = Math.Max(0, Math.Min(4, intOrientation))
        ' Row k−1 of aK holds k, so A, B and C are cubic polynomials in s using k1–k3, k4–k6 and
        ' k7–k9. C has 1 added.
        Dim A As Double = aK(0, o) * s ^ 3 + aK(1, o) * s ^ 2 + aK(2, o) * s
        Dim B As Double = aK(3, o) * s ^ 3 + aK(4, o) * s ^ 2 + aK(5, o) * s
        Dim C As Double = aK(6, o) * s ^ 3 + aK(7, o) * s ^ 2 + aK(8, o) * s + 1
        ' In June, 53.5 − 23.1 = 30.4°, so c1 = 0.8625. The month's horizontal flux is then scaled
        ' by A·c1² + B·c1 + C.
        Dim c1 As Double = Math.Cos((dblLatitude - aDeclination(m)) * Math.PI / 180)
        Return aSolarH(m) * (A * c1 ^ 2 + B * c1 + C)
    End Function

    ''' <summary>Table U5 column of an SAP_Orientation code (2 N, 3 NE ... 9 NW); unknown counts as East/West.</summary>
    Private Shared Function OrientationIndex(ByVal lngCode As Long) As Integer
        ' Mirror-image orientations share a column: 3 and 9, 4 and 8, 5 and 7. Codes outside 2–9,
        ' such as 0, fall to column 2 (East/West).
        Select Case lngCode
            Case 2 : Return 0
            Case 3, 9 : Return 1
            Case 4, 8 : Return 2
            Case 5, 7 : Return 3
            Case 6 : Return 4
            Case Else : Return 2
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Runs the SAP 2009 worksheet for objData into objCalc and writes the ratings back into
    ''' objData. sapCalculationType_RHI gives the heat demand with the standard (not actual)
    ''' heating pattern. Returns False and sets ErrorMessage when the data cannot be rated.
    ''' </summary>
    Public Function CalculateSAP2009(ByRef objData As SAP2009Data, ByRef objCalc As SAP2009Calc, ByVal intCalculationType As sapCalculationType, ByVal fShowErrorMessage As Boolean) As Boolean
        ' ErrorMessage is cleared so a successful run leaves it empty. objCalc is replaced by a
        ' new instance, so no result from an earlier call survives, and the ByRef parameter hands
        ' the new one back.
        ErrorMessage = ""
        objCalc = New SAP2009Calc
        Dim m As Integer
        With objCalc
            ' ReDim with bound 11 gives each named monthly box twelve elements, index 0 being
            ' January.
            ReDim .aField22(11) : ReDim .aField22a(11) : ReDim .aField22b(11) : ReDim .aField25(11)
            ReDim .aField38(11) : ReDim .aField39(11) : ReDim .aField40(11) : ReDim .aField41(11)
            ReDim .aField44(11) : ReDim .aField45(11) : ReDim .aField46(11) : ReDim .aField57(11) : ReDim .aField59(11)
            ReDim .aField61(11) : ReDim .aField62(11) : ReDim .aField63(11) : ReDim .aField64(11) : ReDim .aField65(11)
            ReDim .aField66(11) : ReDim .aField67(11) : ReDim .aField68(11) : ReDim .aField69(11) : ReDim .aField70(11)
            ReDim .aField71(11) : ReDim .aField72(11) : ReDim .aField73(11) : ReDim .aField83(11) : ReDim .aField84(11)
            ReDim .aField86(11) : ReDim .aField87(11) : ReDim .aField88(11) : ReDim .aField89(11) : ReDim .aField90(11)
            ReDim .aField92(11) : ReDim .aField93(11) : ReDim .aField94(11) : ReDim .aField95(11) : ReDim .aField96(11)
            ReDim .aField97(11) : ReDim .aField98(11) : ReDim .aField211(11) : ReDim .aField213(11) : ReDim .aField215(11)
            ReDim .aField217(11) : ReDim .aField219(11) : ReDim .aField221(11)
            ' Boxes (41) and (96) keep the days and external temperatures that the months were
            ' computed with.
            For m = 0 To 11 : .aField41(m) = aDays(m) : .aField96(m) = aTExt(m) : Next
        End With
        ' Every other monthly array of the worksheet starts as twelve zero months.
        Dim objBoxed As ValueType = objCalc   ' not Object: Visual Basic copies a boxed structure passed as Object
        For Each objField As Reflection.FieldInfo In GetType(SAP2009Calc).GetFields()
            ' Only one-dimensional array fields still left as Nothing are filled. Arrays sized
            ' above are kept. Rank-2 arrays such as aField74 are skipped. The floor, element and
            ' glazing arrays assigned later replace these twelve-element defaults with arrays
            ' sized to the data.
            If objField.FieldType.IsArray AndAlso objField.FieldType.GetArrayRank() = 1 AndAlso objField.GetValue(objBoxed) Is Nothing Then
                objField.SetValue(objBoxed, Array.CreateInstance(objField.FieldType.GetElementType(), 12))
            End If
        Next
        ' Reflection changed the boxed copy, not objCalc itself. Unboxing it back is what keeps
        ' the new arrays.
        objCalc = CType(objBoxed, SAP2009Calc)

        '--- 1. Dimensions: floors are the InternalFloor envelopes (area, storey height).
        Dim dblTFA As Double = 0, dblVolume As Double = 0, intStoreys As Integer = 0
        Dim objEnv As SAP2009Data_Envelopes
        ' The worksheet's floor table (1a-3n): one row per floor with its area, height and volume.
        Dim lstNames As New List(Of String), lstAreas As New List(Of Double), lstHeights As New List(Of Double), lstVolumes As New List(Of Double)
        ' With no envelopes, TFA and volume stay 0 and the check below rejects the dwelling.
        If objData.Envelopes IsNot Nothing Then
            For Each objEnv In objData.Envelopes
                ' Only internal floors with positive area count, each one being a storey row. A
                ' floor with zero height still adds its area to TFA but nothing to the volume.
                If objEnv.EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_InternalFloor And objEnv.Area > 0 Then
                    dblTFA += objEnv.Area
                    dblVolume += objEnv.Area * objEnv.Height
                    ' The row count is later used as a lower bound on the number of storeys in the
                    ' infiltration estimate.
                    intStoreys += 1
                    ' A floor with no name is listed with an empty name, so the name column lines
                    ' up with the area, height and volume columns.
                    lstNames.Add(If(objEnv.Name, "")) : lstAreas.Add(objEnv.Area) : lstHeights.Add(objEnv.Height) : lstVolumes.Add(objEnv.Area * objEnv.Height)
                End If
            Next
        End If
        objCalc.aFieldFloorName = lstNames.ToArray() : objCalc.aField1 = lstAreas.ToArray() : objCalc.aField2 = lstHeights.ToArray() : objCalc.aField3 = lstVolumes.ToArray()
        ' Besides rejecting the data, this check guards the divisions by TFA and volume in boxes
        ' (8), (40) and tau.
        If dblTFA <= 0 Or dblVolume <= 0 Then
            ErrorMessage = "The dwelling has no floor area or volume."
            If fShowErrorMessage Then InfoMessage(ErrorMessage)
            Return False
        End If
        objCalc.dblField4 = dblTFA
        objCalc.dblField5 = dblVolume

        '--- 2. Ventilation rate
        Dim dblOpenings As Double = 40 * (objData.NoOfChimneysMH + objData.NoOfChimneysSH + objData.NoOfChimneysOther) _
            + 20 * (objData.NoOfFluesMH + objData.NoOfFluesSH + objData.NoOfFluesOther) _
            + 10 * (objData.NoOfFans + objData.NoOfVents) + 40 * objData.NoOfGasFires
        ' Box (8): openings in m³/h become air changes per hour. For example, one chimney and two
        ' fans give 40 + 20 = 60 m³/h, which in 200 m³ is 0.3 ach.
        Dim dbl8 As Double = dblOpenings / dblVolume
        Dim dblInfiltration As Double
        ' A pressure test replaces all the structural terms: q50 divided by 20, plus the openings.
        ' A test result of 10 gives 0.5 + (8).
        If objData.PressureTestType <> PRESSURE_TEST_NONE And objData.PressureTestValue > 0 Then
            dblInfiltration = objData.PressureTestValue / 20 + dbl8
        Else
            ' The storey count is the larger of the entered value, the counted floor rows and 1.
            ' Each storey above the first adds 0.1 ach.
            Dim n As Integer = Math.Max(objData.NoOfStoreys, Math.Max(intStoreys, 1))
            dblInfiltration = dbl8 + (n - 1) * 0.1
            ' Masonry walls, or walls with no structure entered, add 0.35; any other wall
            ' structure adds 0.25.
            dblInfiltration += If(Contains(objData.WallStructure, "Masonry") Or objData.WallStructure = vbNullString, 0.35, 0.25)
            ' "unsealed" is tested first because that word also contains "sealed". Floor types
            ' matching neither add nothing.
            If Contains(objData.FloorType, "unsealed") Then
                dblInfiltration += 0.2
            ElseIf Contains(objData.FloorType, "sealed") Then
                dblInfiltration += 0.1
            End If
            If Not objData.DraughtLobbyPresent Then dblInfiltration += 0.05
            ' Draught stripping is capped at 100%. The term runs from 0.25 at 0% down to 0.05 at
            ' 100%, so 50% gives 0.15.
            dblInfiltration += 0.25 - 0.2 * Math.Min(100, objData.PercentDraughtStripped) / 100
        End If
        ' Box (17) stores the infiltration rate before the shelter factor is applied.
        objCalc.dblField17 = dblInfiltration
        ' Each sheltered side removes 7.5%, so four sheltered sides leave a factor of 0.7.
        Dim dblShelter As Double = 1 - 0.075 * objData.NoOfShelteredSides
        Dim dbl21 As Double = dblInfiltration * dblShelter
        ' Both flags can be true at once. The heat-recovery branch below is tested first, so MVHR
        ' never falls into the plain mechanical case.
        Dim fMV As Boolean = Contains(objData.VentilationType, "mechanical") Or Contains(objData.VentilationType, "MVHR") Or Contains(objData.VentilationType, "MEV")
        Dim fMVHR As Boolean = Contains(objData.VentilationType, "heat recovery") Or Contains(objData.VentilationType, "MVHR")
        Dim dblSystemRate As Double = If(fMV, 0.5, 0)
        For m = 0 To 11
            objCalc.aField22(m) = aWind(m)
            objCalc.aField22a(m) = aWind(m) / 4
            ' Box (22b): the sheltered infiltration multiplied by the month's wind factor. This is
            ' the r used by the ventilation cases below.
            objCalc.aField22b(m) = dbl21 * objCalc.aField22a(m)
            Dim r As Double = objCalc.aField22b(m)
            If fMVHR Then
                ' With heat recovery, the 0.5 ach system rate is reduced by the recovery
                ' efficiency, so 85% adds only 0.075 to r.
                objCalc.aField25(m) = r + dblSystemRate * (1 - objData.MVHRValue / 100)
            ElseIf fMV Then
                ' Mechanical ventilation without recovery: when r is below 0.25 the rate is the
                ' system's 0.5; otherwise it is r + 0.25.
                objCalc.aField25(m) = If(r < 0.5 * dblSystemRate, dblSystemRate, r + 0.5 * dblSystemRate)
            Else
                ' Natural ventilation: r of 1 or more is used as it is; below that, 0.5 + 0.5·r².
                ' For example, r = 0.6 gives 0.68 ach.
                objCalc.aField25(m) = If(r >= 1, r, 0.5 + r ^ 2 * 0.5)
            End If
            ' Box (38) in W/K. For example, 0.68 ach in 200 m³ gives 0.33 × 0.68 × 200 = 44.9.
            objCalc.aField38(m) = 0.33 * objCalc.aField25(m) * dblVolume
        Next

        '--- 3. Heat losses: net areas (gross less the openings in each element)
        Dim aEnvelopes() As SAP2009Data_Envelopes = If(objData.Envelopes, New SAP2009Data_Envelopes() {})
        ' dblUnmatched collects the area of openings that belong to no envelope, apart from
        ' rooflights; the external walls absorb it further down.
        Dim dblOpeningsTotal As Double = 0, dblUnmatched As Double = 0
        Dim dblDoorsAU, dblWindowsAU, dblRoofWindowsAU, dblFloorAU, dblWallsAU, dblRoofAU, dblPartyAU, dblExposedArea As Double
        Dim i As Integer
        For i = 0 To aEnvelopes.Length - 1
            ' AreaNet is reset to the gross area on every run, so calling the worksheet again does
            ' not subtract the openings a second time.
            aEnvelopes(i).AreaNet = aEnvelopes(i).Area
        Next
        If objData.Openings IsNot Nothing Then
            For Each objOpening As SAP2009Data_Openings In objData.Openings
                ' Openings with zero or negative area are skipped entirely: they add no A×U and no
                ' exposed area.
                If objOpening.Area <= 0 Then Continue For
                Dim fMatched As Boolean = False
                For i = 0 To aEnvelopes.Length - 1
                    ' An EnvelopeCode of 0 never matches. Only the first envelope with the same
                    ' code loses the opening's area.
                    If objOpening.EnvelopeCode <> 0 And aEnvelopes(i).EnvelopeCode = objOpening.EnvelopeCode Then
                        aEnvelopes(i).AreaNet -= objOpening.Area
                        fMatched = True
                        Exit For
                    End If
                Next
                ' An unmatched rooflight is not taken out of the walls; every other unmatched
                ' opening is.
                If Not fMatched And Not IsOpeningTypeRooflight(objOpening.OpeningTypeCode) Then dblUnmatched += objOpening.Area
                ' Windows and roof windows take the effective U-value with curtains (R = 0.04).
                Dim dblU As Double = objOpening.UValue
                ' For example, a U-value of 2.0 becomes 1/(0.5 + 0.04) = 1.852. Doors, even glazed
                ' ones, keep their entered U, and so does any U of zero or less.
                If IsOpeningTypeGlazing(objOpening.OpeningTypeCode) And Not IsOpeningTypeDoor(objOpening.OpeningTypeCode) And dblU > 0 Then dblU = 1 / (1 / dblU + 0.04)
                ' Doors are tested first, so a glazed door counts in (26) and never in the window
                ' boxes.
                If IsOpeningTypeDoor(objOpening.OpeningTypeCode) Then
                    dblDoorsAU += objOpening.Area * dblU
                ElseIf IsOpeningTypeRooflight(objOpening.OpeningTypeCode) Then
                    dblRoofWindowsAU += objOpening.Area * dblU
                Else
                    dblWindowsAU += objOpening.Area * dblU
                End If
                ' Every opening with positive area, matched or not, adds to the exposed area that
                ' the thermal-bridging term (36) uses.
                dblExposedArea += objOpening.Area
            Next
        End If
        ' Openings not tied to an element come out of the external walls in proportion to their areas.
        Dim dblWallGross As Double = 0
        For i = 0 To aEnvelopes.Length - 1
            If aEnvelopes(i).EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_ExternalWall Then dblWallGross += aEnvelopes(i).AreaNet
        Next
        For i = 0 To aEnvelopes.Length - 1
            With aEnvelopes(i)
                If .EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_ExternalWall And dblWallGross > 0 Then
                    ' For example, 10 m² of unmatched openings against walls of 60 and 40 m² net
                    ' takes 6 and 4 m² off them. No wall goes below zero.
                    .AreaNet = Math.Max(0, .AreaNet - dblUnmatched * .AreaNet / dblWallGross)
                End If
                ' Only these element types add A×U. Party walls add no exposed area. Curtain walls
                ' lose no unmatched openings. Internal floors and any other type contribute
                ' nothing.
                Select Case .EnvelopeTypeCode
                    Case sapEnvelopeType.sapEnvelopeType_ExternalWall, sapEnvelopeType.sapEnvelopeType_CurtainWall
                        dblWallsAU += .AreaNet * .UValue : dblExposedArea += .AreaNet
                    Case sapEnvelopeType.sapEnvelopeType_GroundFloor, sapEnvelopeType.sapEnvelopeType_ExposedFloor, sapEnvelopeType.sapEnvelopeType_BasementFloor
                        dblFloorAU += .AreaNet * .UValue : dblExposedArea += .AreaNet
                    Case sapEnvelopeType.sapEnvelopeType_PitchedRoof, sapEnvelopeType.sapEnvelopeType_FlatRoof
                        dblRoofAU += .AreaNet * .UValue : dblExposedArea += .AreaNet
                    Case sapEnvelopeType.sapEnvelopeType_PartyWall
                        dblPartyAU += .AreaNet * .UValue
                End Select
            End With
        Next
        ' Keeps Nothing when the dwelling had no envelopes; otherwise it holds the envelopes with
        ' their final net areas.
        objData.Envelopes = If(objData.Envelopes Is Nothing, Nothing, aEnvelopes)
        ' Box (26)-(32): one row per heat-loss element.
        Dim lstElements As New List(Of Integer)
        For i = 0 To aEnvelopes.Length - 1
            ' Every element row except internal floors, including party walls, as long as its
            ' gross area is positive.
            If aEnvelopes(i).EnvelopeTypeCode <> sapEnvelopeType.sapEnvelopeType_InternalFloor And aEnvelopes(i).Area > 0 Then lstElements.Add(i)
        Next
        With objCalc
            Dim n As Integer = lstElements.Count
            ' When there are no elements, n − 1 = −1 and ReDim creates empty arrays.
            ReDim .aField26ElementName(n - 1) : ReDim .aField26AreaGross(n - 1) : ReDim .aField26AreaOpenings(n - 1) : ReDim .aField26AreaNet(n - 1)
            ReDim .aField26UValue(n - 1) : ReDim .aField26AU(n - 1) : ReDim .aField26KValue(n - 1) : ReDim .aField26AK(n - 1) : ReDim .aField26SAPFieldNumber(n - 1)
            For j As Integer = 0 To n - 1
                With aEnvelopes(lstElements(j))
                    objCalc.aField26ElementName(j) = .Name
                    objCalc.aField26AreaGross(j) = .Area
                    ' For external walls, the opening area includes their proportional share of
                    ' the unmatched openings as well as their matched ones.
                    objCalc.aField26AreaOpenings(j) = .Area - .AreaNet
                    objCalc.aField26AreaNet(j) = .AreaNet
                    objCalc.aField26UValue(j) = .UValue
                    objCalc.aField26AU(j) = .AreaNet * .UValue
                    objCalc.aField26KValue(j) = .KValue
                    objCalc.aField26AK(j) = .AreaNet * .KValue
                    Select Case .EnvelopeTypeCode
                        ' Worksheet box labels: 28 for floors, 30 for roofs, 32 for party walls,
                        ' and 29 for walls and every other type.
                        Case sapEnvelopeType.sapEnvelopeType_GroundFloor, sapEnvelopeType.sapEnvelopeType_ExposedFloor, sapEnvelopeType.sapEnvelopeType_BasementFloor : objCalc.aField26SAPFieldNumber(j) = "28"
                        Case sapEnvelopeType.sapEnvelopeType_PitchedRoof, sapEnvelopeType.sapEnvelopeType_FlatRoof : objCalc.aField26SAPFieldNumber(j) = "30"
                        Case sapEnvelopeType.sapEnvelopeType_PartyWall : objCalc.aField26SAPFieldNumber(j) = "32"
                        Case Else : objCalc.aField26SAPFieldNumber(j) = "29"
                    End Select
                End With
            Next
        End With
        Dim dbl33 As Double = dblDoorsAU + dblWindowsAU + dblRoofWindowsAU + dblFloorAU + dblWallsAU + dblRoofAU + dblPartyAU
        ' Without a known thermal mass parameter the default is 250, so a TFA of 80 gives a heat
        ' capacity (34) of 20000.
        Dim dblTMP As Double = If(objData.TMPKnown <> SAP_TMP And objData.TMPValue > 0, objData.TMPValue, 250)
        ' Without a known y-value, 0.15 is used, so 200 m² of exposed area gives 30 W/K for box
        ' (36).
        Dim dblY As Double = If(objData.TBknown And objData.TBYValue > 0, objData.TBYValue, 0.15)
        Dim dbl36 As Double = dblY * dblExposedArea
        With objCalc
            .dblField26 = dblDoorsAU : .dblField27 = dblWindowsAU : .dblField27a = dblRoofWindowsAU
            .dblField28 = dblFloorAU : .dblField29 = dblWallsAU : .dblField30 = dblRoofAU : .dblField31 = dblExposedArea
            .dblField32 = dblPartyAU : .dblField33 = dbl33 : .dblField34 = dblTMP * dblTFA : .dblField35 = dblTMP
            .dblField36 = dbl36 : .dblField37 = dbl33 + dbl36
            For m = 0 To 11
                ' Box (39) is the month's total heat loss coefficient: fabric, bridging and that
                ' month's ventilation. Box (40) divides it by TFA to give the heat loss parameter
                ' HLP.
                .aField39(m) = .dblField37 + .aField38(m)
                .aField40(m) = .aField39(m) / dblTFA
            Next
            ' The annual figures are the plain averages of the twelve monthly values.
            .dblField39 = .aField39.Average()
            .dblField40 = .aField40.Average()
        End With

        '--- 4. Water heating energy requirement
        Dim dblN As Double = Occupancy(dblTFA)
        ' For N = 2.463, 25N + 36 = 97.6 litres a day, or 92.7 litres with the low-water-use
        ' reduction.
        Dim dblVd As Double = (25 * dblN + 36) * If(objData.WaterUse125Litres, 0.95, 1)
        objCalc.dblField42 = dblN
        objCalc.dblField43 = dblVd
        Dim strHW As String = objData.HotWaterHeatingType
        ' Storage combis are excluded here. Anything that is neither a combi nor instantaneous,
        ' including an unknown type, is treated as stored hot water.
        Dim fCombi As Boolean = IsWH_FromCombi(strHW) And Not IsWH_FromStorageCombi(strHW)
        Dim fInstant As Boolean = IsWH_Instantaneous(strHW)
        Dim fStorage As Boolean = Not fCombi And Not fInstant
        objCalc._fStoragePresent = fStorage
        objCalc._fCylinderStatPossible = fStorage And Not IsWH_ElectricImmersion(strHW)
        Dim dblCylVolume As Double = 0, dblStorageLossDay As Double = 0
        If fStorage Then
            ' Val gives 0 for text that is not numeric, and any volume of zero or less falls back
            ' to 110 litres.
            dblCylVolume = If(objData.HotWaterVolume = TB_SOURCE_OTHER, objData.OtherHotWaterVolume, Val(objData.HotWaterVolume))
            If dblCylVolume <= 0 Then dblCylVolume = 110
            objCalc.dblField47 = dblCylVolume
            ' The temperature factor is 0.6, multiplied by 1.3 without a cylinder thermostat and
            ' by 0.9 with a timer. No thermostat with a timer gives 0.702.
            Dim dblTF As Double = 0.6 * If(objData.CylinderStatPresent, 1, 1.3) * If(objData.TimerPresent, 0.9, 1)
            If objData.HotWaterStorageLossKnown And objData.HotWaterStorageLossFactor > 0 Then
                dblStorageLossDay = objData.HotWaterStorageLossFactor * dblTF
            Else
                ' For example, 110 litres with 50 mm factory insulation gives L = 0.005 + 0.55/54
                ' = 0.0152 and VF = (120/110)^(1/3) = 1.029, so the loss is 110 × 0.0152 × 1.029 ×
                ' 0.6 = 1.03 kWh a day.
                Dim t As Double = Val(objData.HotWaterInsulationThickness)
                Dim L As Double = If(Contains(objData.HotWaterInsulationType, "jacket"), 0.005 + 1.76 / (t + 12.8), 0.005 + 0.55 / (t + 4.0))
                Dim VF As Double = (120 / dblCylVolume) ^ (1 / 3)
                dblStorageLossDay = dblCylVolume * L * VF * dblTF
            End If
            objCalc.dblField55 = dblStorageLossDay
        End If
        ' Primary circuit loss applies only to stored water heated from a heat generator: not by
        ' an electric immersion, and not from a community scheme.
        Dim fPrimary As Boolean = fStorage And Not IsWH_ElectricImmersion(strHW) And Not IsWH_FromCommunityScheme(strHW) And Not IsWH_CommunityHotWaterOnly(strHW)
        Dim dblPipeInsulated As Double = If(objData.PipeInsulationPresent, 1, 0)
        ' Hours of circulation a day: 11 without a cylinder thermostat, 3 with a thermostat and
        ' timer, 5 with a thermostat alone.
        Dim dblHours As Double = If(Not objData.CylinderStatPresent, 11, If(objData.TimerPresent, 3, 5))
        ' The twelve solar contributions are all zero when no solar panel is present.
        Dim aSolarWater() As Double = SolarWaterHeating(objData, dblVd, dblCylVolume)
        For m = 0 To 11
            With objCalc
                .aField44(m) = dblVd * aHWFactor(m)
                ' For January, with Vd = 97.6, the volume is 107.4 litres a day, so box (45) is
                ' 4.19 × 107.4 × 31 × 41.2 / 3600 = 159.6 kWh.
                .aField45(m) = 4.19 * .aField44(m) * aDays(m) * aHWRise(m) / 3600
                .aField46(m) = If(fInstant, 0, 0.15 * .aField45(m))
                .aField57(m) = dblStorageLossDay * aDays(m)
                ' For example, insulated pipes with 3 hours give (0.0091 × 3 + 0.0263) × 14 = 0.75
                ' kWh a day, which is 23.3 kWh in January.
                .aField59(m) = If(fPrimary, aDays(m) * 14 * ((0.0091 * dblPipeInsulated + 0.0245 * (1 - dblPipeInsulated)) * dblHours + 0.0263), 0)
                ' A combi boiler loses 600 kWh a year, shared out by days and scaled down only
                ' when daily use is below 100 litres. For January at 107 litres this is 600 ×
                ' 31/365 = 51.0 kWh.
                .aField61(m) = If(fCombi, 600 * Math.Min(1, .aField44(m) / 100) * aDays(m) / 365, 0)
                .aField62(m) = 0.85 * .aField45(m) + .aField46(m) + .aField57(m) + .aField59(m) + .aField61(m)
                ' The solar input is entered as a negative value, capped at the month's output so
                ' that box (64) never goes below zero.
                .aField63(m) = -Math.Min(.aField62(m), aSolarWater(m))
                .aField64(m) = Math.Max(0, .aField62(m) + .aField63(m))
                ' Box (65): the heat from water heating that reaches the dwelling, as kWh a month.
                ' Box (72) turns it into watts of internal gain.
                .aField65(m) = 0.25 * (0.85 * .aField45(m) + .aField61(m)) + 0.8 * (.aField46(m) + .aField57(m) + .aField59(m))
            End With
        Next
        ' The annual water heating output, which section 9 and the RHI result also read.
        objCalc.dblField64 = objCalc.aField64.Sum()

        '--- 5. Internal gains (Table 5)
        Dim dblEB As Double = 59.73 * (dblTFA * dblN) ^ 0.4714
        ' Counts of lights take precedence over the percentage when present. The fraction is
        ' clamped to 0–1 below, so C1 runs from 1 down to 0.5.
        Dim dblLowEnergy As Double = If(objData.NoOfLights > 0, objData.NoOfLowEnergyLights / objData.NoOfLights, objData.PercentLowEnergyLights / 100)
        Dim dblC1 As Double = 1 - 0.5 * Math.Max(0, Math.Min(1, dblLowEnergy))
        Dim dblGL As Double = 0
        If objData.Openings IsNot Nothing Then
            For Each objOpening As SAP2009Data_Openings In objData.Openings
                If IsOpeningTypeGlazing(objOpening.OpeningTypeCode) And Not IsOpeningTypeDoor(objOpening.OpeningTypeCode) Then
                    ' Light transmittance of Table 6b from the glazing's solar g; light access factor 0.83.
                    Dim dblGLight As Double = If(objOpening.GValue >= 0.8, 0.9, If(objOpening.GValue >= 0.7, 0.8, 0.7))
                    ' Rooflights are included here but glazed doors are not. A missing frame
                    ' factor defaults to 0.7.
                    dblGL += 0.9 * objOpening.Area * dblGLight * If(objOpening.FrameFactor > 0, objOpening.FrameFactor, 0.7) * 0.83
                End If
            Next
        End If
        dblGL /= dblTFA
        ' The daylight factor C2 is 1.433 for a dwelling with no glazing. A GL of 0.05 gives
        ' 1.067, and any GL above 0.095 gives 0.96.
        Dim dblC2 As Double = If(dblGL <= 0.095, 52.2 * dblGL ^ 2 - 9.94 * dblGL + 1.433, 0.96)
        Dim dblEL As Double = dblEB * dblC1 * dblC2
        Dim dblEA As Double = 207.8 * (dblTFA * dblN) ^ 0.4714
        ' A heating pump is assumed for individual systems with a heating code of 101–227, or when
        ' a boiler is selected. It adds the 10 W gain of box (70).
        Dim fHeatingPump As Boolean = IsMH_Individual(objData.PrimaryHeatingType) And ((objData.HeatingCodePrimary >= 101 And objData.HeatingCodePrimary <= 227) Or objData.BoilerSelect <> vbNullString)
        Dim dblLightingMonthly(11) As Double
        For m = 0 To 11
            With objCalc
                ' The cosine puts the lighting peak in winter: January's weight is 1.457 and
                ' July's is 0.543 of the average.
                dblLightingMonthly(m) = dblEL * (1 + 0.5 * Math.Cos(2 * Math.PI * (m + 1 - 0.2) / 12)) * aDays(m) / 365
                .aField66(m) = 60 * dblN
                ' Monthly kWh become a mean power in W over the month's hours. Only 85% of the
                ' lighting energy counts as a gain.
                .aField67(m) = dblLightingMonthly(m) * 0.85 * 1000 / (24 * aDays(m))
                .aField68(m) = dblEA * (1 + 0.157 * Math.Cos(2 * Math.PI * (m + 1 - 1.78) / 12)) * aDays(m) / 365 * 1000 / (24 * aDays(m))
                .aField69(m) = 35 + 7 * dblN
                ' The pump gain applies only from January to May and from October to December (m ≤
                ' 4 or m ≥ 9).
                .aField70(m) = If(fHeatingPump And (m <= 4 Or m >= 9), 10, 0)
                ' Box (71) is a negative gain of 40 W per occupant.
                .aField71(m) = -40 * dblN
                .aField72(m) = .aField65(m) * 1000 / (24 * aDays(m))
                .aField73(m) = .aField66(m) + .aField67(m) + .aField68(m) + .aField69(m) + .aField70(m) + .aField71(m) + .aField72(m)
            End With
        Next
        ' The annual lighting energy is kept for the cost, CO2 and primary energy boxes.
        objCalc.dblField232 = dblEL

        '--- 6. Solar gains: 0.9 x A x S x g(normal) x FF x Z for each window (roof windows at 45 degrees)
        Dim dblZ As Double
        ' Select Case True takes the first shading text that matches. Any unmatched text,
        ' including an empty one, counts as average shading, 0.77.
        Select Case True
            Case Contains(objData.Shading, "Heavy") : dblZ = 0.3
            Case Contains(objData.Shading, "More than average") : dblZ = 0.54
            Case Contains(objData.Shading, "Very little") : dblZ = 1.0
            Case Else : dblZ = 0.77
        End Select
        ' Box (74)-(82): one row per glazed opening, monthly flux and gains.
        Dim lstGlazing As New List(Of SAP2009Data_Openings)
        If objData.Openings IsNot Nothing Then
            For Each objOpening As SAP2009Data_Openings In objData.Openings
                ' Half-glazed doors are excluded by their type code. Every other glazing type with
                ' positive area gets a row.
                If IsOpeningTypeGlazing(objOpening.OpeningTypeCode) And objOpening.OpeningTypeCode <> sapOpeningType.sapOpeningType_DoorHalfGlazed And objOpening.Area > 0 Then lstGlazing.Add(objOpening)
            Next
        End If
        With objCalc
            Dim n As Integer = lstGlazing.Count
            ReDim .aField74Name(n - 1) : ReDim .aField74OrientationCode(n - 1) : ReDim .aField74Factor(n - 1) : ReDim .aField74Area(n - 1)
            ' The flux and gain arrays are indexed (opening, month). With no glazing they are left
            ' empty.
            ReDim .aField74G(n - 1) : ReDim .aField74FF(n - 1) : ReDim .aField74Flux(n - 1, 11) : ReDim .aField74(n - 1, 11)
            For j As Integer = 0 To n - 1
                Dim o As SAP2009Data_Openings = lstGlazing(j)
                Dim fRoof As Boolean = IsOpeningTypeRooflight(o.OpeningTypeCode)
                .aField74Name(j) = o.Name
                .aField74OrientationCode(j) = o.OrientationCode
                ' Roof windows are never reduced by the overshading factor.
                .aField74Factor(j) = If(fRoof, 1.0, dblZ)
                .aField74Area(j) = o.Area
                .aField74G(j) = o.GValue
                .aField74FF(j) = If(o.FrameFactor > 0, o.FrameFactor, 0.7)
                For m = 0 To 11
                    .aField74Flux(j, m) = SolarFlux(OrientationIndex(o.OrientationCode), If(fRoof, 45, 90), m)
                    ' Box (74) in watts, for example 0.9 × 2 m² × flux × g × 0.7 × 0.77 for a
                    ' vertical window with average shading.
                    .aField74(j, m) = 0.9 * o.Area * .aField74Flux(j, m) * o.GValue * .aField74FF(j) * .aField74Factor(j)
                Next
            Next
        End With
        ' Box (83) sums the same product over the openings directly, so a row counted above and
        ' its share of this total are computed the same way.
        For m = 0 To 11
            Dim dblSolar As Double = 0
            If objData.Openings IsNot Nothing Then
                For Each objOpening As SAP2009Data_Openings In objData.Openings
                    If Not IsOpeningTypeGlazing(objOpening.OpeningTypeCode) Or objOpening.OpeningTypeCode = sapOpeningType.sapOpeningType_DoorHalfGlazed Then Continue For
                    Dim dblPitch As Double = If(IsOpeningTypeRooflight(objOpening.OpeningTypeCode), 45, 90)
                    Dim dblZw As Double = If(IsOpeningTypeRooflight(objOpening.OpeningTypeCode), 1.0, dblZ)
                    dblSolar += 0.9 * objOpening.Area * SolarFlux(OrientationIndex(objOpening.OrientationCode), dblPitch, m) * objOpening.GValue * If(objOpening.FrameFactor > 0, objOpening.FrameFactor, 0.7) * dblZw
                Next
            End If
            objCalc.aField83(m) = dblSolar
            ' Box (84), the total gains, drives the utilisation factors and the mean temperatures
            ' below.
            objCalc.aField84(m) = objCalc.aField73(m) + dblSolar
        Next

        '--- 7. Mean internal temperature (Tables 9, 9a, 9b)
        Dim intControlType As Integer = 2
        Dim dblTempAdjust As Double = 0
        Dim strControl As String = objData.HeatingSystemControlType
        If Contains(strControl, "zone control") Then
            intControlType = 3
        ElseIf Contains(strControl, "No time or thermostatic") Or Contains(strControl, "no room thermostat") Or Contains(strControl, "No thermostatic") Then
            intControlType = 1 : dblTempAdjust = 0.6
        ElseIf Contains(strControl, "TRV") Or Contains(strControl, "two room thermostats") Or Contains(strControl, "Appliance thermostat") Then
            intControlType = 2
        ElseIf strControl <> vbNullString Then
            intControlType = 1
        End If
        ' Underfloor emitters are slow to respond, so R = 0.25; every other emitter is fully
        ' responsive at 1.
        Dim dblR As Double = If(IsMH_Emitter_UnderFloor(objData.EmitterType), 0.25, 1.0)
        objCalc._dblResponsiveness = dblR
        ' A living area larger than the TFA is capped at a fraction of 1; an unknown living area
        ' counts as a quarter of the TFA.
        Dim dblLivingFraction As Double = If(objData.LivingRoomArea > 0, Math.Min(1, objData.LivingRoomArea / dblTFA), 0.25)
        objCalc.dblField91 = dblLivingFraction
        For m = 0 To 11
            With objCalc
                Dim H As Double = .aField39(m), HLP As Double = .aField40(m), G As Double = .aField84(m)
                ' tau is the time constant in hours. For example, (34) = 20000 and H = 250 give
                ' 22.2 hours.
                Dim tau As Double = .dblField34 / (3.6 * H)
                ' The rest-of-dwelling demand temperature falls with HLP. For HLP 3 it is 19.5
                ' with control type 1 and 18.75 otherwise.
                Dim dblTh2 As Double = If(intControlType = 1, 21 - 0.5 * HLP, 21 - HLP + HLP ^ 2 / 12)
                .aField86(m) = UtilisationFactor(G, H * (21 - aTExt(m)), tau)
                ' The living area has weekday off periods of 7 and 8 hours and one 8-hour period
                ' at weekends.
                .aField87(m) = MeanTemperature(21, aTExt(m), .aField86(m), G, H, tau, dblR, 7, 8, 8)
                .aField88(m) = dblTh2
                .aField89(m) = UtilisationFactor(G, H * (dblTh2 - aTExt(m)), tau)
                ' Zone control lengthens the first weekday off period in the rest of the dwelling
                ' to 9 hours.
                .aField90(m) = MeanTemperature(dblTh2, aTExt(m), .aField89(m), G, H, tau, dblR, If(intControlType = 3, 9, 7), 8, 8)
                .aField92(m) = dblLivingFraction * .aField87(m) + (1 - dblLivingFraction) * .aField90(m)
                .aField93(m) = .aField92(m) + dblTempAdjust
                '--- 8. Space heating requirement
                .aField94(m) = UtilisationFactor(G, H * (.aField93(m) - aTExt(m)), tau)
                .aField95(m) = .aField94(m) * G
                .aField97(m) = H * (.aField93(m) - aTExt(m))
                ' Months June to September (m = 5 to 8) need no heating, and a negative balance is
                ' floored at zero. For example, H = 250, 19 °C against 4.3 °C and 800 W of useful
                ' gains gives 0.024 × 2875 × 31 = 2139 kWh.
                .aField98(m) = If(m >= 5 And m <= 8, 0, Math.Max(0, 0.024 * (.aField97(m) - .aField95(m)) * aDays(m)))
            End With
        Next
        objCalc.dblField98 = objCalc.aField98.Sum()
        objCalc.dblField99 = objCalc.dblField98 / dblTFA

        ' Each branch fills its own cost, CO2 and primary energy boxes. The rating step below
        ' chooses which set to read by the same test.
        If IsMH_Community(objData.PrimaryHeatingType) Then
            CalculateCommunity(objData, objCalc)
        Else
            CalculateIndividual(objData, objCalc)
        End If

        '--- 11/12/13: ratings, emissions, primary energy
        With objCalc
            Dim dblCost As Double = If(IsMH_Community(objData.PrimaryHeatingType), .dblField355, .dblField255)
            Dim dblCO2 As Double = If(IsMH_Community(objData.PrimaryHeatingType), .dblField383, .dblField272)
            Dim dblPE As Double = If(IsMH_Community(objData.PrimaryHeatingType), .dblField384, .dblField286)
            .dblField256 = ENERGY_COST_DEFLATOR
            ' Box (257), the energy cost factor. For example, £600 with a TFA of 80 gives 2.256, a
            ' SAP of 68.5 and a rating of 69.
            .dblField257 = ENERGY_COST_DEFLATOR * dblCost / (dblTFA + 45)
            Dim dblSAP As Double = SAPFromECF(.dblField257)
            .dblField258 = dblSAP
            ' The DER divides by TFA alone, whereas the EI carbon factor on the next line divides
            ' by TFA + 45.
            .dblField273 = dblCO2 / dblTFA
            Dim dblEI As Double = EIFromCF(dblCO2 / (dblTFA + 45))
            ' Halves round away from zero, and a rating below 1 is raised to 1. There is no upper
            ' limit.
            .SAPrating = CInt(Math.Max(1, Math.Round(dblSAP, MidpointRounding.AwayFromZero)))
            .SAPBand = GetSAPBand(.SAPrating)
            .EIRating = CInt(Math.Max(1, Math.Round(dblEI, MidpointRounding.AwayFromZero)))
            .EIBand = GetSAPBand(.EIRating)
            .PrimaryEnergy = dblPE
            .PrimaryEnergyM2 = dblPE / dblTFA
            objData.SAPValue = dblSAP
            objData.SAPrating = .SAPrating
            objData.SAPBand = .SAPBand
            objData.EIValue = dblEI
            objData.EIRating = .EIRating
            objData.EIBand = .EIBand
            objData.EnergyCost = dblCost
            ' The CO2 boxes are in kg a year; objData receives tonnes.
            objData.CO2Emissions = dblCO2 / 1000
            objData.PrimaryEnergy = dblPE
            objData.PrimaryEnergyM2 = dblPE / dblTFA
            objData.DERrating = .dblField273
            ' The heat demands are copied only for the RHI calculation type; other types leave
            ' these objData fields as they were.
            If intCalculationType = sapCalculationType.sapCalculationType_RHI Then
                objData.RHISpaceHeating = .dblField98
                objData.RHIWaterHeating = .dblField64
            End If
        End With
        Return True
    End Function

    ''' <summary>Monthly mean temperature of one zone with the two daily off periods of Table 9b.</summary>
    Private Shared Function MeanTemperature(ByVal Th As Double, ByVal Te As Double, ByVal eta As Double, ByVal G As Double, ByVal H As Double, ByVal tau As Double, ByVal R As Double, ByVal toff1 As Double, ByVal toff2 As Double, ByVal toffWeekend As Double) As Double
        ' The cooling time constant tc grows with tau. For example, tau = 22.2 hours gives tc =
        ' 9.55 hours.
        Dim tc As Double = 4 + 0.25 * tau
        ' The fully cooled temperature Tsc blends two limits. With R = 1 it is the free-running Te
        ' + ηG/H; with R = 0.25 it mostly stays two degrees below Th.
        Dim Tsc As Double = (1 - R) * (Th - 2) + R * (Te + eta * G / H)
        ' The temperature drop grows with the square of short off periods and linearly for longer
        ' ones. Both formulas give tc/48 × (Th − Tsc) at toff = tc, so the curve is continuous.
        Dim u As Func(Of Double, Double) = Function(toff) If(toff <= tc, 0.5 * toff ^ 2 * (Th - Tsc) / (24 * tc), (Th - Tsc) * (toff - 0.5 * tc) / 24)
        ' For example, Th = 21, Tsc = 15 and tc = 9.55 give drops of 0.64 and 0.84 on weekdays and
        ' 0.84 at weekends, so the weighted mean is (5 × 19.52 + 2 × 20.16) / 7 = 19.70.
        Dim dblWeekday As Double = Th - (u(toff1) + u(toff2))
        Dim dblWeekend As Double = Th - u(toffWeekend)
        Return (5 * dblWeekday + 2 * dblWeekend) / 7
    End Function

    ''' <summary>Sections 9a-13a for individual heating systems.</summary>
    Private Sub CalculateIndividual(ByRef objData As SAP2009Data, ByRef objCalc As SAP2009Calc)
        Dim m As Integer
        ' An empty tariff is treated as the standard tariff throughout this method.
        Dim strTariff As String = If(objData.ElectricityTariff = vbNullString, Tariff_Standard, objData.ElectricityTariff)
        ' A secondary system exists only when its type is non-empty, not "None" and not s_NA.
        Dim fSecondary As Boolean = objData.SecondaryHeatingType <> vbNullString And objData.SecondaryHeatingType <> "None" And objData.SecondaryHeatingType <> s_NA
        Dim fStorageHeaters As Boolean = objData.HeatingCodePrimary >= 401 And objData.HeatingCodePrimary <= 409
        ' Storage heater codes 401–409 leave 15% of the heat to the secondary system; other main
        ' systems leave 10%.
        Dim dbl201 As Double = If(fSecondary, If(fStorageHeaters, 0.15, 0.1), 0)
        ' The second main system takes its fraction of the main heat only when the data has two
        ' heating systems.
        Dim dbl203 As Double = If(IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems), objData.BoilerFraction2, 0)
        ' An unknown efficiency counts as 100. The second system defaults to the first system's
        ' adjusted value and then adds its own adjustment.
        Dim dblEff1 As Double = If(objData.BoilerEfficiency > 0, objData.BoilerEfficiency, 100) + objData._ControlEfficiencyAdjustment
        Dim dblEff2 As Double = If(objData.BoilerEfficiency2 > 0, objData.BoilerEfficiency2, dblEff1) + objData._ControlEfficiencyAdjustment2
        Dim dblEffSecondary As Double = If(objData.GasFireEfficiency > 0, objData.GasFireEfficiency, 100)
        ' The summer efficiency takes the main control adjustment only when it is declared;
        ' otherwise it equals the adjusted main efficiency.
        Dim dblEffSummer As Double = If(objData.BoilerEfficiencySummer > 0, objData.BoilerEfficiencySummer + objData._ControlEfficiencyAdjustment, dblEff1)
        ' Table 4c: a gas or oil boiler without interlock loses 5 percentage points, space and water.
        Dim fBoiler As Boolean = (objData.HeatingCodePrimary >= 101 And objData.HeatingCodePrimary <= 199) And Not IsMH_Fuel_Electric(objData.PrimaryHeatingFuel) And Not IsMH_Fuel_Solid(objData.PrimaryHeatingFuel)
        objCalc._fReductionNoInterlock = fBoiler And Not objData.BoilerInterlock
        If objCalc._fReductionNoInterlock Then
            ' Only the first main system and the summer efficiency take the deduction.
            dblEff1 -= 5 : dblEffSummer -= 5
        End If
        With objCalc
            .dblField201 = dbl201
            .dblField202 = 1 - dbl201
            .dblField203 = dbl203
            ' For example, a secondary fraction of 0.1 and a second-system fraction of 0.3 give
            ' main shares of 0.9 × 0.7 = 0.63 and 0.9 × 0.3 = 0.27.
            .dblField204 = .dblField202 * (1 - dbl203)
            .dblField205 = .dblField202 * dbl203
            .dblField206 = dblEff1
            .dblField207 = dblEff2
            .dblField208 = dblEffSecondary
            For m = 0 To 11
                ' Delivered fuel equals heat divided by efficiency. For example, 10000 kWh × 0.63
                ' × 100/85 = 7412 kWh.
                .aField211(m) = .aField98(m) * .dblField204 * 100 / dblEff1
                .aField213(m) = .aField98(m) * .dblField205 * 100 / dblEff2
                .aField215(m) = .aField98(m) * dbl201 * 100 / dblEffSecondary
            Next
            .dblField211 = .aField211.Sum() : .dblField213 = .aField213.Sum() : .dblField215 = .aField215.Sum()

            ' Water heater efficiency: a boiler heating water too has the seasonal mix of Appendix D2.2.
            Dim fFromMain As Boolean = IsWH_FromMainHeatingSystem(objData.HotWaterHeatingType) Or IsWH_FromCombi(objData.HotWaterHeatingType)
            For m = 0 To 11
                Dim dblEta As Double
                If IsWH_ElectricImmersion(objData.HotWaterHeatingType) Or IsWH_ElectricInstantaneous(objData.HotWaterHeatingType) Then
                    dblEta = 100
                ElseIf fFromMain Then
                    Dim q As Double = .aField98(m) * .dblField204
                    ' The mixed efficiency weights winter space heat and water heating. For
                    ' example, q = 1000 and water 200 at 85% and 75% give 1200 / 14.43 = 83.2%. A
                    ' month with no heat at all falls back to the summer efficiency.
                    dblEta = If(q + .aField64(m) > 0, (q + .aField64(m)) / (q / dblEff1 + .aField64(m) / dblEffSummer), dblEffSummer)
                ElseIf IsWH_FromSecondaryHeating(objData.HotWaterHeatingType) Then
                    dblEta = dblEffSecondary
                Else
                    ' A separate water heater uses its declared efficiency when positive, and
                    ' otherwise the summer efficiency.
                    dblEta = If(objData.DHWonlyHeatEfficiency > 0, objData.DHWonlyHeatEfficiency, dblEffSummer)
                End If
                .aField217(m) = dblEta
                .aField219(m) = .aField64(m) * 100 / dblEta
            Next
            .dblField216 = dblEffSummer
            .dblField219 = .aField219.Sum()

            ' Pumps, fans and keep-hot (Table 4f) and lighting.
            .dblField230a = If(objData.SFPValue > 0 And (Contains(objData.VentilationType, "mechanical")), objData.SFPValue * 1.22 * .dblField5, 0)
            ' And binds tighter than Or, so the 130 kWh pump applies to boiler codes 101–199, or
            ' whenever a boiler is selected.
            .dblField230c = If(objData.HeatingCodePrimary >= 101 And objData.HeatingCodePrimary <= 199 Or objData.BoilerSelect <> vbNullString, 130, 0)
            .dblField230d = If(IsMH_Fuel_Oil(objData.PrimaryHeatingFuel), 100, 0)
            .dblField230e = If(objData.FanAssistedPresent, 45, 0)
            ' The keep-hot energy applies only when water comes from the main system and a
            ' keep-hot facility is entered.
            .dblField230f = If(objData.KeepHotFacility <> vbNullString And objData.KeepHotFacility <> "None" And fFromMain, 600, 0)
            .dblField230g = 0
            ' Box (230b) is not assigned in this method, so it keeps its value from the new
            ' SAP2009Calc.
            .dblField231 = .dblField230a + .dblField230b + .dblField230c + .dblField230d + .dblField230e + .dblField230f + .dblField230g

            ' Fuels and tariffs.
            Dim strFuel1 As String = If(IsMH_Fuel_Electric(objData.PrimaryHeatingFuel), ElectricityFuel(strTariff, fStorageHeaters Or strTariff = Tariff_24), objData.PrimaryHeatingFuel)
            ' Without a fuel of its own, the second main system burns the first system's fuel.
            Dim strFuel2 As String = If(objData.PrimaryHeatingFuel2 = vbNullString, strFuel1, If(IsMH_Fuel_Electric(objData.PrimaryHeatingFuel2), ElectricityFuel(strTariff, False), objData.PrimaryHeatingFuel2))
            Dim strFuelSec As String = If(objData.SecondaryHeatingFuel = vbNullString Or IsMH_Fuel_Electric(objData.SecondaryHeatingFuel), ElectricityFuel(strTariff, False), objData.SecondaryHeatingFuel)
            Dim strFuelW As String
            Dim dblHighRate As Double = 1
            ' The water fuel follows the main system, then the secondary system. Immersions,
            ' electric fuels and an empty water fuel all use high-rate electricity. Any other
            ' named fuel is used as given.
            If fFromMain Then
                strFuelW = strFuel1
            ElseIf IsWH_FromSecondaryHeating(objData.HotWaterHeatingType) Then
                strFuelW = strFuelSec
            ElseIf IsWH_ElectricImmersion(objData.HotWaterHeatingType) Or IsMH_Fuel_Electric(objData.WaterHeatingFuel) Or objData.WaterHeatingFuel = vbNullString Then
                strFuelW = ElectricityFuel(strTariff, False)
                If strTariff = Tariff_7 Or strTariff = Tariff_10 Then
                    ' Table 13: high-rate fraction of an off-peak immersion.
                    Dim V As Double = Math.Max(.dblField47, 110), N As Double = .dblField42
                    If Contains(objData.HotWaterHeatingType, "dual") Then
                        dblHighRate = ((6.8 - 0.024 * V) * N + 14 - 0.07 * V) / 100
                    Else
                        dblHighRate = ((14530 - 762 * N) / V - 80 + 10 * N) / 100
                    End If
                    dblHighRate = Math.Max(0, Math.Min(1, dblHighRate))
                End If
            Else
                strFuelW = objData.WaterHeatingFuel
            End If
            Dim f1 As FuelFactors = GetFuelFactors(strFuel1), f2 As FuelFactors = GetFuelFactors(strFuel2), fs As FuelFactors = GetFuelFactors(strFuelSec)
            Dim fW As FuelFactors = GetFuelFactors(strFuelW)
            ' On the standard tariff, ElectricityFuel returns the standard fuel, so the low and
            ' high rates are equal.
            Dim fWLow As FuelFactors = GetFuelFactors(ElectricityFuel(strTariff, True))
            Dim fElec As FuelFactors = GetFuelFactors(ElectricityFuel(strTariff, False))
            Dim fStd As FuelFactors = GetFuelFactors(Fuel_Standard)
            .dblFuelPriceMH = f1.Price : .dblFuelPriceMH2 = f2.Price : .dblFuelPriceSH = fs.Price : .dblFuelPriceDHW = fW.Price
            .dblFuelPricePumpsAndFans = fElec.Price : .dblFuelPriceOnPeak = fElec.Price : .dblFuelPriceOffPeak = fWLow.Price
            ' Grid electricity factors always come from the standard fuel, whatever the tariff.
            .dblEmissionsElectricity = fStd.CO2 : .dblPrimaryEnergyElectricity = fStd.Primary
            .dblField261Factor = f1.CO2 : .dblField262Factor = f2.CO2 : .dblField263Factor = fs.CO2
            ' The water CO2 factor is weighted by the high-rate share; with the whole share at the
            ' high rate it equals fW.CO2.
            .dblField264Factor = dblHighRate * fW.CO2 + (1 - dblHighRate) * fWLow.CO2
            ' Community hot water only is rated as the water fuel at the water heater's efficiency, with no distribution loss.
            .dblFuelPriceDHW_CHP = fW.Price : .dblFuelPriceDHW_C2 = fW.Price : .dblField365Factor_DHW = .dblField264Factor : .dblField368Factor_DHW = .dblField264Factor : ._MainsDistributionLossFactorHWO = 1

            '--- 10a Fuel costs
            .dblField240 = .dblField211 * f1.Price / 100
            .dblField241 = .dblField213 * f2.Price / 100
            .dblField242 = .dblField215 * fs.Price / 100
            .dblField243 = dblHighRate
            .dblField244 = 1 - dblHighRate
            ' Only one of the two water cost paths is filled. The boxes of the other keep zero, so
            ' adding all three in (255) counts the water once.
            If dblHighRate < 1 Then
                .dblField245 = .dblField219 * dblHighRate * fW.Price / 100
                .dblField246 = .dblField219 * (1 - dblHighRate) * fWLow.Price / 100
            Else
                .dblField247 = .dblField219 * fW.Price / 100
            End If
            ' Pumps, fans and lighting are always priced at the high or standard electricity rate.
            .dblField249 = .dblField231 * fElec.Price / 100
            .dblField250 = .dblField232 * fElec.Price / 100
            ' Standing charges of the gas and off-peak electricity in use (Table 12 note).
            Dim dblStanding As Double = 0
            ' The gas standing charge is added once even when both heating and water use gas. The
            ' 7-hour and 10-hour tariffs add the off-peak standing charge.
            If IsMH_Fuel_Gas(objData.PrimaryHeatingFuel) Or IsMH_Fuel_Gas(objData.WaterHeatingFuel) Or objData.PrimaryHeatingFuel = "Gas" Then dblStanding += GetFuelFactors("Gas").StandingCharge
            If strTariff = Tariff_7 Or strTariff = Tariff_10 Then dblStanding += fWLow.StandingCharge
            .dblField251 = dblStanding

            '--- Renewables: PV (Appendix M), 0.8 x kWp x S x Z, UK average annual radiation.
            Dim dblPV As Double = 0
            If objData.PVPresent And objData.PVPower > 0 Then
                Dim dblAnnual As Double = 0
                ' Annual radiation on the array in kWh/m² is the monthly flux × 0.024 × days. For
                ' example, 2 kWp receiving 1000 kWh/m² with no overshading gives 1600 kWh.
                For m = 0 To 11 : dblAnnual += SolarFlux(OrientationIndex(OrientationCodeOf(objData.PVOrientation)), PitchOf(objData.PVAngle), m) * 0.024 * aDays(m) : Next
                dblPV = 0.8 * objData.PVPower * dblAnnual * OvershadingPV(objData.PVShading)
            End If
            .dblField233 = -dblPV
            ' Wind turbines (Appendix M2): 1.9 x 8766 h x 0.5 x 1.225 kg/m3 x Cp 0.24 x swept area x v^3,
            ' v the UK average 5 m/s corrected for hub height and terrain.
            Dim dblWind As Double = 0
            If objData.MWT_Present And objData.MWT_NoOfTurbines > 0 And objData.MWT_RotorDiameter > 0 Then
                ' The roughness length follows the terrain. The hub height is at least twice it,
                ' which keeps the log ratio at ln 2 or more.
                Dim dblZ0 As Double = If(objData.MWT_TerrainType = "Dense Urban", 1.0, If(objData.MWT_TerrainType = "Low Rise Urban/Suburban", 0.5, 0.1))
                Dim dblHub As Double = Math.Max(objData.MWT_TurbineHeight, dblZ0 * 2)
                ' The speed is scaled from the 5 m/s reference at 10 m. A 10 m hub keeps 5 m/s,
                ' while roughness 0.5 and a 5 m hub give 5 × ln 10 / ln 20 = 3.84 m/s.
                Dim dblV As Double = 5.0 * Math.Log(dblHub / dblZ0) / Math.Log(10 / dblZ0)
                ' Dividing by 1000 turns W × hours into kWh. For example, one 2 m rotor at 5 m/s
                ' gives about 961 kWh a year.
                dblWind = objData.MWT_NoOfTurbines * 1.9 * 8766 * 0.5 * 1.225 * 0.24 * (Math.PI * objData.MWT_RotorDiameter ^ 2 / 4) * Math.Max(0, dblV) ^ 3 / 1000
            End If
            .dblField234 = -dblWind
            ' From here dblPV holds PV plus wind. Both are credited at the standard electricity
            ' price, CO2 factor and primary energy factor.
            dblPV += dblWind
            .dblField252 = -dblPV * fStd.Price / 100
            ' Box (255), the total cost, includes the standing charges and subtracts the
            ' renewables credit in (252).
            .dblField255 = .dblField240 + .dblField241 + .dblField242 + .dblField245 + .dblField246 + .dblField247 + .dblField249 + .dblField250 + .dblField251 + .dblField252

            '--- 12a CO2 emissions (kg/year)
            .dblField261 = .dblField211 * f1.CO2
            .dblField262 = .dblField213 * f2.CO2
            .dblField263 = .dblField215 * fs.CO2
            .dblField264 = .dblField219 * .dblField264Factor
            .dblField265 = .dblField261 + .dblField262 + .dblField263 + .dblField264
            .dblField267 = .dblField231 * fStd.CO2
            .dblField268 = .dblField232 * fStd.CO2
            .dblField269 = -dblPV * fStd.CO2
            .dblField272 = .dblField265 + .dblField267 + .dblField268 + .dblField269
            .EmissionsHeating = .dblField261 + .dblField262 + .dblField263
            .EmissionsLighting = .dblField268

            '--- 13a Primary energy (kWh/year)
            .dblField275 = .dblField211 * f1.Primary
            .dblField276 = .dblField213 * f2.Primary
            .dblField277 = .dblField215 * fs.Primary
            .dblField278 = .dblField219 * fW.Primary
            ' Primary energy for electricity uses the net of pumps, lighting and generation at the
            ' standard factor.
            .dblField286 = .dblField275 + .dblField276 + .dblField277 + .dblField278 + (.dblField231 + .dblField232 - dblPV) * fStd.Primary
        End With
    End Sub

    ''' <summary>Sections 9b-13b for community heating: heat from the scheme's sources through the network.</summary>
    Private Sub CalculateCommunity(ByRef objData As SAP2009Data, ByRef objCalc As SAP2009Calc)
        ' The five community heat sources are held in parallel arrays indexed 0 to 4.
        Dim aSources() As String = {objData.CommunityHeatingSource1, objData.CommunityHeatingSource2, objData.CommunityHeatingSource3, objData.CommunityHeatingSource4, objData.CommunityHeatingSource5}
        Dim aFuels() As String = {objData.CommunityHeatingFuel1, objData.CommunityHeatingFuel2, objData.CommunityHeatingFuel3, objData.CommunityHeatingFuel4, objData.CommunityHeatingFuel5}
        Dim aEff() As Double = {objData.CommunityHeatingEfficiency1, objData.CommunityHeatingEfficiency2, objData.CommunityHeatingEfficiency3, objData.CommunityHeatingEfficiency4, objData.CommunityHeatingEfficiency5}
        Dim aFrac() As Double = {objData.CommunityHeatingFraction1, objData.CommunityHeatingFraction2, objData.CommunityHeatingFraction3, objData.CommunityHeatingFraction4, objData.CommunityHeatingFraction5}
        Dim dblFracTotal As Double = 0
        For i As Integer = 0 To 4
            ' A source that is empty or None has its fraction zeroed before the total is taken.
            If aSources(i) = vbNullString Or aSources(i) = HeatSource_None Then aFrac(i) = 0
            dblFracTotal += aFrac(i)
        Next
        ' On a single-line If, every statement after Then, including the nested If, runs only when
        ' no fractions remain. Source 1 then supplies all the heat, as boilers when it has no
        ' name.
        If dblFracTotal <= 0 Then aFrac(0) = 1 : dblFracTotal = 1 : If aSources(0) = vbNullString Then aSources(0) = HeatSource_Boilers
        ' Table 12c: distribution loss factor 1.5 unless given; charging linked to use saves 10%.
        Dim dblDLF As Double = If(objData.MainsDistributionLossFactor > 0, objData.MainsDistributionLossFactor, 1.5)
        Dim fStd As FuelFactors = GetFuelFactors(Fuel_Standard)
        Dim fHeat As FuelFactors = GetFuelFactors("Heat from boilers")
        With objCalc
            .dblField301 = 0
            .dblField302 = 1
            .dblField305 = 1.0
            .dblField306 = dblDLF
            ._MainsDistributionLossFactorHWO = dblDLF : .dblField311 = 100 : .dblField364Factor = 0.529
            ' Space and water heat are both multiplied by the loss factor. Box (313) takes 1% of
            ' that total as electricity for distribution.
            .dblField307a = .dblField98 * .dblField305 * dblDLF
            .dblField310a = .dblField64 * dblDLF
            .dblField313 = 0.01 * (.dblField307a + .dblField310a)
            Dim dblCO2 As Double = 0, dblPE As Double = 0
            Dim aFuelField() As Double = {0, 0, 0, 0, 0}, aCO2Factor() As Double = {0, 0, 0, 0, 0}
            For i As Integer = 0 To 4
                If aFrac(i) <= 0 Then Continue For
                ' Fractions are normalised, so two sources each entered as 0.6 share the heat 0.5
                ' and 0.5.
                Dim dblShare As Double = aFrac(i) / dblFracTotal
                ' A missing efficiency takes the heat pump or boiler default, and the value used
                ' is written back into aEff.
                aEff(i) = If(aEff(i) > 0, aEff(i), If(aSources(i) = HeatSource_HeatPump, dblEfficiencyCommunityHeatPump, dblEfficiencyCommunityBoilers))
                ' A source with no fuel burns gas.
                Dim strF As String = If(aFuels(i) = vbNullString, "Gas", aFuels(i))
                Dim f As FuelFactors = GetFuelFactors(strF)
                aCO2Factor(i) = f.CO2
                ' For example, 12000 kWh of heat from one source at 80% takes 15000 kWh of fuel.
                aFuelField(i) = (.dblField307a + .dblField310a) * dblShare * 100 / aEff(i)
                dblCO2 += aFuelField(i) * f.CO2
                dblPE += aFuelField(i) * f.Primary
                ' CHP electricity displaces grid electricity (SAP 2009 section 12b, factor 0.529).
                If aSources(i) = HeatSource_CHP And i = 0 And objData.CHPElectricalEfficiency1 > 0 Then
                    Dim dblGenerated As Double = aFuelField(i) * objData.CHPElectricalEfficiency1 / 100
                    dblCO2 -= dblGenerated * .dblField364Factor
                    dblPE -= dblGenerated * fStd.Primary
                End If
            Next
            .dblField367a = aFuelField(0) : .dblField367b = aFuelField(1) : .dblField367c = aFuelField(2) : .dblField367d = aFuelField(3) : .dblField367e = aFuelField(4)
            ' Source 1's CO2 factor goes to the CHP box or to the boiler box, depending on its
            ' type.
            If aSources(0) = HeatSource_CHP Then .dblField363Factor = aCO2Factor(0) Else .dblField366Factor = aCO2Factor(0)
            .dblField368Factor = aCO2Factor(1) : .dblField369Factor = aCO2Factor(2) : .dblField370Factor = aCO2Factor(3) : .dblField371Factor = aCO2Factor(4)
            .dblField365Factor_DHW = aCO2Factor(0) : .dblField368Factor_DHW = aCO2Factor(0)
            ' The banding reads the efficiencies and loss factor the worksheet used.
            objData.CommunityHeatingEfficiency1 = aEff(0) : objData.CommunityHeatingEfficiency2 = aEff(1) : objData.CommunityHeatingEfficiency3 = aEff(2) : objData.CommunityHeatingEfficiency4 = aEff(3) : objData.CommunityHeatingEfficiency5 = aEff(4)
            objData.MainsDistributionLossFactor = dblDLF
            ' Box (313) gets the same 1% value it received above.
            .dblField313 = (.dblField307a + .dblField310a) * 0.01
            .dblField331 = .dblField231
            .dblField332 = .dblField232
            ' Every source and the water heating are priced at the heat price, whatever the fuel
            ' burnt.
            .dblFuelPriceMH = fHeat.Price : .dblFuelPriceMH_CHP = fHeat.Price : .dblFuelPriceMH_C2 = fHeat.Price : .dblFuelPriceMH_C3 = fHeat.Price : .dblFuelPriceMH_C4 = fHeat.Price : .dblFuelPriceMH_C5 = fHeat.Price
            .dblFuelPriceHWO_CHP = fHeat.Price : .dblFuelPriceHWO_C2 = fHeat.Price
            .dblFuelPricePumpsAndFans = fStd.Price : .dblFuelPriceDHW = fStd.Price
            .dblEmissionsElectricity = fStd.CO2
            .dblPrimaryEnergyElectricity = fStd.Primary
            '--- 10b costs: heat is charged at the community heat price
            .dblField340a = .dblField307a * fHeat.Price / 100
            .dblField342a = .dblField310a * fHeat.Price / 100
            ' Box (349) prices the pumps and fans and the distribution electricity (313) at the
            ' standard electricity price.
            .dblField349 = (.dblField231 + .dblField313) * fStd.Price / 100
            .dblField350 = .dblField232 * fStd.Price / 100
            .dblField351 = fHeat.StandingCharge
            .dblField355 = .dblField340a + .dblField342a + .dblField349 + .dblField350 + .dblField351
            '--- 12b CO2 and 13b primary energy
            .dblField373 = dblCO2
            .dblField378 = (.dblField231 + .dblField313) * fStd.CO2
            .dblField379 = .dblField232 * fStd.CO2
            ' Box (383) adds the source CO2, net of any CHP credit, to the electricity CO2. Box
            ' (384) does the same for primary energy.
            .dblField383 = dblCO2 + .dblField378 + .dblField379
            .dblField384 = dblPE + (.dblField231 + .dblField313 + .dblField232) * fStd.Primary
            .EmissionsHeating = dblCO2
            .EmissionsLighting = .dblField379
        End With
    End Sub

    ''' <summary>
    ''' Monthly solar input to the hot water (SAP 2009 Appendix H, H2): S x Zpanel x Aap x eta0 x UF
    ''' x f(a1/eta0) x f(Veff/Vd), shared out over the months by the radiation on the collector.
    ''' </summary>
    Private Function SolarWaterHeating(ByVal objData As SAP2009Data, ByVal dblVd As Double, ByVal dblCylinderVolume As Double) As Double()
        ' An empty array of twelve zeros is returned as it stands when there is no panel or its
        ' area is not positive.
        Dim aResult(11) As Double
        If Not objData.SolarHeatingPresent Or objData.SolarHeatingArea <= 0 Then Return aResult
        Dim fEvacuated As Boolean = Contains(objData.SolarHeatingCollectorType, "Evacuated")
        Dim dblArea As Double = objData.SolarHeatingArea
        ' A gross area is reduced to the aperture area: × 0.72 for evacuated tubes and × 0.9 for
        ' flat plates.
        If Contains(objData.SolarHeatingAreaType, "Gross") Then dblArea *= If(fEvacuated, 0.72, 0.9)
        Dim dblEta0 As Double = If(objData.SolarHeatingZLCEfficiencyKnown And objData.SolarHeatingZLCEfficiency > 0, objData.SolarHeatingZLCEfficiency, If(fEvacuated, 0.6, 0.75))
        Dim dblA1 As Double = If(objData.SolarHeatingCollectorHeatLossKnown And objData.SolarHeatingCollectorHeatLoss > 0, objData.SolarHeatingCollectorHeatLoss, If(fEvacuated, 3.0, 6.0))
        Dim r As Double = dblA1 / dblEta0
        ' The flat-plate defaults give r = 6/0.75 = 8 and a factor of 0.715. The two branches meet
        ' at r = 20, at about 0.476.
        Dim dblFa As Double = If(r < 20, 0.97 - 0.0367 * r + 0.0006 * r ^ 2, 0.693 - 0.0108 * r)
        Dim dblVs As Double = If(objData.SolarHeatingStorageVolume > 0, objData.SolarHeatingStorageVolume, 75)
        ' A combined cylinder counts the dedicated solar volume plus 0.3 of the rest of the
        ' cylinder.
        Dim dblVeff As Double = If(Contains(objData.SolarHeatingStorageVolumeType, "Combined"), dblVs + 0.3 * Math.Max(0, dblCylinderVolume - dblVs), dblVs)
        ' For example, 75 litres against a Vd of 97.6 gives 1 + 0.2 × ln 0.768 = 0.947. The factor
        ' never goes below zero.
        Dim dblFv As Double = Math.Max(0, 1 + 0.2 * Math.Log(dblVeff / dblVd))
        ' Without a cylinder thermostat the utilisation factor drops to 0.9.
        Dim dblUF As Double = If(objData.CylinderStatPresent, 1.0, 0.9)
        Dim dblPitch As Double = PitchOf(objData.SolarHeatingCollectorAngle)
        Dim intOrient As Integer = OrientationIndex(OrientationCodeOf(objData.SolarHeatingCollectorOrientation))
        Dim aFlux(11) As Double, dblS As Double = 0
        For m As Integer = 0 To 11
            ' The collector's radiation for the month in kWh/m², also used below as that month's
            ' weight.
            aFlux(m) = SolarFlux(intOrient, dblPitch, m) * 0.024 * aDays(m)
            dblS += aFlux(m)
        Next
        Dim dblQs As Double = dblS * OvershadingPV(objData.SolarHeatingShading) * dblArea * dblEta0 * dblUF * dblFa * dblFv
        For m As Integer = 0 To 11
            ' Each month gets its share of the radiation, so the twelve results add up to the
            ' annual solar input.
            aResult(m) = dblQs * aFlux(m) / dblS
        Next
        Return aResult
    End Function

    ''' <summary>
    ''' With Option Compare Text, these cases ignore letter case. Unknown or empty text counts as
    ''' South (6).
    ''' </summary>
    Private Shared Function OrientationCodeOf(ByVal strOrientation As String) As Long
        Select Case strOrientation
            Case "North" : Return 2
            Case "North East", "North-East", "NE" : Return 3
            Case "East" : Return 4
            Case "South East", "South-East", "SE" : Return 5
            Case "South" : Return 6
            Case "South West", "South-West", "SW" : Return 7
            Case "West" : Return 8
            Case "North West", "North-West", "NW" : Return 9
            Case Else : Return 6
        End Select
    End Function

    ''' <summary>
    ''' "Horizontal" is tested before "Vertical". Any other text is read by Val for a leading
    ''' number. Text that is not numeric, and any value of zero or less, gives 30°.
    ''' </summary>
    Private Shared Function PitchOf(ByVal strAngle As String) As Double
        If Contains2(strAngle, "Horizontal") Then Return 0
        If Contains2(strAngle, "Vertical") Then Return 90
        Dim d As Double = Val(strAngle)
        Return If(d > 0, d, 30)
    End Function

    ''' <summary>Table H2 overshading factor of PV and solar panels.</summary>
    Private Shared Function OvershadingPV(ByVal strShading As String) As Double
        ' The tests run Heavy, Significant, Modest. Any other text, including an empty one, means
        ' no overshading (1.0).
        If Contains2(strShading, "Heavy") Then Return 0.5
        If Contains2(strShading, "Significant") Then Return 0.65
        If Contains2(strShading, "Modest") Then Return 0.8
        Return 1.0
    End Function

    ''' <summary>
    ''' InStr with text comparison matches regardless of case and returns 0 when strSought is not
    ''' found.
    ''' </summary>
    Private Shared Function Contains2(ByVal strSearch As String, ByVal strSought As String) As Boolean
        Return InStr(1, strSearch, strSought, CompareMethod.Text) > 0
    End Function

End Class
