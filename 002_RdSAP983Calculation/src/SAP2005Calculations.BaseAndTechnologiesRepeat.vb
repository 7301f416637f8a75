Option Compare Text

Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface


    Public Const ControlTypeBoiler As Integer = 1
    Public Const ControlTypeHeatPump As Integer = 2
    Public Const ControlTypeCommunity As Integer = 3
    Public Const ControlTypeElectricStorage As Integer = 4
    Public Const ControlTypeWarmAir As Integer = 5
    Public Const ControlTypeRoomHeater As Integer = 6
    Public Const ControlTypeOther As Integer = 7

    Public Const MINIMUM_SAP As Integer = 1
    Public Const MAXIMUM_SAP As Integer = 100
    Public Const MAXIMUM_FLOOR_AREA As Integer = 450
    Public Const TARGET_CI As Integer = 8 'SAP_VERSION_9_82

    Public Const REFERENCE_WINDOW_UVALUE As Integer = 2
    Public Const REFERENCE_BOILER_EFFICIENCY As Integer = 78
    Public Const TARGET_PRESSURE_TEST_LEAKAGE_RATE As Integer = 10
    Public Const ASSUMED_PRESSURE_TEST_LEAKAGE_RATE As Integer = 15

    Public Const TARGET_BOILER_EFFICIENCY_GAS As Integer = 86
    Public Const TARGET_BOILER_EFFICIENCY_LPG As Integer = 86
    Public Const TARGET_BOILER_EFFICIENCY_OIL As Integer = 85
    Public Const TARGET_BOILER_EFFICIENCY_GAS_RANGE_COOKER As Integer = 75
    Public Const TARGET_BOILER_EFFICIENCY_GAS_OTHER As Integer = 86
    Public Const TARGET_BOILER_EFFICIENCY_GAS_ROOM_HEATER As Integer = 58
    Public Const TARGET_BOILER_EFFICIENCY_OIL_REGULAR As Integer = 85
    Public Const TARGET_BOILER_EFFICIENCY_OIL_COMBI As Integer = 82
    Public Const TARGET_BOILER_EFFICIENCY_OIL_NI As Integer = 82
    Public Const TARGET_BOILER_EFFICIENCY_OIL_RANGE_COOKER As Integer = 75
    Public Const TARGET_BOILER_EFFICIENCY_OIL_OTHER As Integer = 86
    Public Const TARGET_BOILER_EFFICIENCY_OIL_ROOM_HEATER As Integer = 60  '9.77
    Public Const TARGET_BOILER_EFFICIENCY_SOLID_FUEL As Integer = 70

    Public Const TARGET_BOILER_EFFICIENCY_WARM_AIR As Integer = 76
    Public Const TARGET_BOILER_EFFICIENCY_COMMUNITY As Integer = 85
    Public Const TARGET_BOILER_EFFICIENCY_OTHER As Integer = 0

    ''' <summary>
    ''' These are OLE colour values in 0x00BBGGRR order: &amp;HFF is red, &amp;H8000 is green,
    ''' &amp;HFF0000 is blue.
    ''' </summary>
    Public Const SAP_COLOR_BAD As Integer = &HFF
    Public Const SAP_COLOR_GOOD As Integer = &H8000
    Public Const SAP_COLOR_NORMAL As Integer = &HFF0000

    Public Const SAP_NEW As Integer = 1
    Public Const SAP_EDIT As Integer = 2
    Public Const SAP_VIEW As Integer = 3

    Public Const SAP_PROPERTYDETAILS_NEW As Integer = 4
    Public Const SAP_PROPERTYDETAILS_EDIT As Integer = 5
    Public Const SAP_PROPERTYDETAILS_VIEW As Integer = 6

    Public Const SAP_IMPROVEMENTS As Integer = 1
    Public Const SAP_PROPERTYDETAILS_IMPROVEMENTS As Integer = 2

    Public Const SAP_REPORTS As Integer = 1
    Public Const SAP_PROPERTYDETAILS_REPORTS As Integer = 2

    Public Const SAP_NO_OF_IMPROVEMENT_ROWS As Integer = 21
    Public Const SAP_NO_OF_IMPROVEMENT_COLUMNS As Integer = 8

    Public Const SAP_MAXIMUM_FLOOR_HEIGHT As Integer = 5 'SAP_VERSION_9_82

    'Recommendations

    ''' <summary>
    ''' The connection string goes to the base class, and all fuel price and emission lookups use
    ''' it.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String)
        MyBase.New()
        sqlSetConnectionString(ConnectionString)
    End Sub

#Region "Public Property"

    ''' <summary>
    ''' The Error properties are read-only in effect: each setter ignores the value. Only the
    ''' calculation code fills the backing fields.
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            Return strErrorMessage
        End Get
        Set(ByVal Value As String)
            ' can't set this from here
        End Set
    End Property

    Public Property ErrorPageName() As String
        Get
            Return strErrorPageName
        End Get
        Set(ByVal Value As String)
            ' can't set this from here
        End Set
    End Property

    Public Property ErrorFieldName() As String
        Get
            Return strErrorFieldName
        End Get
        Set(ByVal Value As String)
            ' can't set this from here
        End Set
    End Property

    Public Property ErrorFieldNameRDSAP() As String
        Get
            Return strErrorFieldNameRDSAP
        End Get
        Set(ByVal Value As String)
            ' can't set this from here
        End Set
    End Property

    Public Property ErrorValue() As String
        Get
            Return strErrorValue
        End Get
        Set(ByVal Value As String)
            ' can't set this from here
        End Set
    End Property

    Public Property ErrorPageIndex() As Long
        Get
            Return lngErrorPageIndex
        End Get
        Set(ByVal Value As Long)
            ' can't set this from here
        End Set
    End Property

    Public Property ErrorPageIndexRDSAP() As Long
        Get
            Return lngErrorPageIndexRDSAP
        End Get
        Set(ByVal Value As Long)
            ' can't set this from here
        End Set
    End Property

#End Region

#Region "Debug Functions"
    ''' <summary>
    ''' Messages are shown only while the calculation counter is 0 or 1, so repeated calculation
    ''' runs do not repeat them.
    ''' </summary>
    Public Sub DebugMessage(ByVal strMessage)
        If intCalculationCounter > 1 Then Exit Sub
        InfoMessage(strMessage)
    End Sub
#End Region

#Region "Other Private Functions"
    ''' <summary>
    ''' Returns field intFieldNumber (1-based) of a comma-separated line. Example: "a,bc,d" with
    ''' field 2 gives "bc". Quotes are not treated specially, so a comma inside a value starts a new
    ''' field.
    ''' </summary>
    Private Function GetBoilerDatabaseField(ByVal strBuffer As String, ByVal intFieldNumber As Integer) As String
        Dim i As Integer
        Dim intLenBuffer As Integer
        Dim intCounter As Integer

        intLenBuffer = Len(strBuffer)
        intCounter = 1

        ' Stays Nothing if the field is empty or beyond the last comma.
        GetBoilerDatabaseField = Nothing

        For i = 1 To intLenBuffer
            If Mid(strBuffer, i, 1) = "," Then
                intCounter = intCounter + 1
            Else
                If intCounter = intFieldNumber Then
                    GetBoilerDatabaseField = GetBoilerDatabaseField + Mid(strBuffer, i, 1)
                End If
            End If
            ' Stops scanning once past the wanted field, so the rest of a long line is not read.
            If intCounter > intFieldNumber Then
                Exit For
            End If
        Next

        GetBoilerDatabaseField = sqlRemoveInvalid(GetBoilerDatabaseField)
    End Function
#End Region

#Region "Solar Water Heating Calculations"

    ''' <summary>
    ''' Adds the solar water heating contribution to Field50, or sets it to 0 when there is no solar
    ''' heating. Under Option Compare Text, every string test here ignores case. The function always
    ''' returns True.
    ''' </summary>
    Private Function CalculateSAP_Solar(ByRef Energy As SAP2005Data, ByRef Calculations As CalculationRecord) As Boolean
        'Calculation for additional solar water heating

        Dim dblHotWaterVolume As Double
        Dim dblAverageHWTempe As Double

        CalculateSAP_Solar = True

        If Energy.SolarHeatingPresent Then

            Calculations.dblH1 = Energy.SolarHeatingArea
            If Energy.SolarHeatingAreaType = "Gross" Then
                If Energy.SolarHeatingCollectorType = "Evacuated tube" Then
                    ' Only a gross area is scaled. Evacuated tube borrows REFERENCE_WINDOW_GVALUE
                    ' (0.72), so changing that constant changes this factor too. Any other area
                    ' type is used as entered.
                    Calculations.dblH1 = Calculations.dblH1 * REFERENCE_WINDOW_GVALUE
                ElseIf Energy.SolarHeatingCollectorType = "Flat plate - glazed" Then
                    Calculations.dblH1 = Calculations.dblH1 * 0.9
                ElseIf Energy.SolarHeatingCollectorType = "Unglazed" Then
                    Calculations.dblH1 = Calculations.dblH1 * 1
                End If
            End If
            If Energy.SolarHeatingZLCEfficiencyKnown Then
                Calculations.dblH2 = Energy.SolarHeatingZLCEfficiency
            Else
                Calculations.dblH2 = GetDefaultZLCEfficiency(Energy.SolarHeatingCollectorType)
            End If

            If Energy.SolarHeatingCollectorHeatLossKnown Then
                Calculations.dblH3 = Energy.SolarHeatingCollectorHeatLoss
            Else
                Calculations.dblH3 = GetDefaultCollectorHeatLoss(Energy.SolarHeatingCollectorType)
            End If

            ' When the collector type matches none of the three defaults, both default functions
            ' return 0, so this ratio depends on at least one value being known.
            Calculations.dblH4 = Calculations.dblH3 / Calculations.dblH2

            Calculations.dblH5 = GetSolarRadiation(Energy.SolarHeatingCollectorOrientation, Energy.SolarHeatingCollectorAngle)

            Calculations.dblH6 = GetSolarShading(Energy.SolarHeatingShading)

            Calculations.dblH7 = Calculations.dblH1 * Calculations.dblH2 * Calculations.dblH5 * Calculations.dblH6

            dblAverageHWTempe = Calculations.dblField39 + Calculations.dblField40

            ' H8 stays 0 unless both the collector output and the divisor are positive. A zero H8
            ' makes H9 0, and that makes the whole contribution H17 0.
            If Calculations.dblH7 > 0 And dblAverageHWTempe > 0 Then
                Calculations.dblH8 = Calculations.dblH7 / dblAverageHWTempe
            Else
                Calculations.dblH8 = 0
            End If

            If Calculations.dblH8 > 0 Then
                ' Example: H8 = 1 gives 1 - e^-1 = 0.632; a larger H8 gives a smaller utilisation.
                Calculations.dblH9 = 1 - Math.Exp(-1 / Calculations.dblH8)
                ' The 0.9 factor applies only to a local boiler with separate stored hot water: no
                ' CPSU, no combi, not instantaneous, no primary circuit loss, and no cylinder
                ' stat.
                If Energy.PrimaryHeatingType = "Local boiler/heat source" And Energy.HotWaterHeatingType <> "CPSU" And Energy.HotWaterHeatingType <> "Electric CPSU" And Energy.HotWaterHeatingType <> "Combi boiler" And Energy.HotWaterHeatingType <> "Storage combi boiler" And Not IsInstantaneous(Energy.HotWaterHeatingType) And Energy._PrimaryCircuitLoss = 0 And Not Energy.CylinderStatPresent Then
                    'use improved control factor
                    Calculations.dblH9 = Calculations.dblH9 * 0.9
                End If
            Else
                Calculations.dblH9 = 0
            End If

            ' The two formulas meet at 20. H4 = 20 gives 0.87 - 0.68 + 0.24 = 0.43 and 0.604 -
            ' 0.174 = 0.43. H4 = 10 gives 0.59.
            If Calculations.dblH4 < 20 Then
                Calculations.dblH10 = 0.87 - 0.034 * Calculations.dblH4 + 0.0006 * (Calculations.dblH4 ^ 2)
            Else
                Calculations.dblH10 = 0.604 - 0.0087 * Calculations.dblH4
            End If

            Calculations.dblH11 = Energy.SolarHeatingStorageVolume
            If Energy.SolarHeatingStorageVolumeType = "Combined cylinder" Then

                If Energy.HotWaterVolume = "Other" Then
                    Calculations.dblH12 = Energy.OtherHotWaterVolume
                Else
                    Calculations.dblH12 = Val(Energy.HotWaterVolume)
                End If

                ' A combined cylinder counts the dedicated solar volume plus 30% of the rest.
                ' Example: H11 = 100 and H12 = 200 give 100 + 0.3 * 100 = 130.
                Calculations.dblH13 = Calculations.dblH11 + 0.3 * (Calculations.dblH12 - Calculations.dblH11)
            Else
                ' A direct system has no dedicated solar volume, so H12 is 0 and 30% of the whole
                ' hot water volume is used.
                If Energy.SolarHeatingStorageVolumeType = "Direct system" Then
                    Calculations.dblH12 = 0
                    If Energy.HotWaterVolume = "Other" Then
                        dblHotWaterVolume = Energy.OtherHotWaterVolume
                    Else
                        dblHotWaterVolume = Val(Energy.HotWaterVolume)
                    End If
                    Calculations.dblH13 = 0.3 * dblHotWaterVolume
                Else
                    Calculations.dblH12 = 0
                    Calculations.dblH13 = Calculations.dblH11
                End If
            End If

            ' The quadratic reaches almost exactly 8 at 420 (14.7 - 6.70 = 8.00), so the cap keeps
            ' the curve continuous. Example: 100 gives 3.12, and H14 becomes 25 * 3.12 + 38 = 116.
            If Calculations.dblField5 <= 420 Then
                dblHotWaterVolume = 0.035 * Calculations.dblField5 - 0.000038 * (Calculations.dblField5 ^ 2) 'SCR 964
            Else
                dblHotWaterVolume = 8 'SCR 964
            End If
            Calculations.dblH14 = 25 * dblHotWaterVolume + 38 'SCR 964

            ' If either volume is 0, the ratio is set to 0 and no division happens.
            If Calculations.dblH13 <> 0 And Calculations.dblH14 <> 0 Then
                Calculations.dblH15 = Calculations.dblH13 / Calculations.dblH14
            Else
                Calculations.dblH15 = 0
            End If

            ' The cap stops a storage ratio above 1 from raising the output. Example: H15 = 0.5
            ' gives 1 + 0.2 * (-0.693) = 0.861.
            Calculations.dblH16 = 1 + 0.2 * LN(Calculations.dblH15)
            If Calculations.dblH16 > 1 Then
                Calculations.dblH16 = 1
            End If

            Calculations.dblH17 = Calculations.dblH7 * Calculations.dblH9 * Calculations.dblH10 * Calculations.dblH16

            Calculations.dblField50 = Calculations.dblH17

        Else
            Calculations.dblField50 = 0
        End If

    End Function

    ''' <summary>
    ''' Returns 0 for any collector type other than the three listed.
    ''' </summary>
    Public Function GetDefaultZLCEfficiency(ByVal strSolarHeatingCollectorType As String) As Double

        'This function gets a default Zero Loss Collector Efficiency for the solar water heating calculation
        'from a given Collector Type


        If strSolarHeatingCollectorType = "Evacuated tube" Then
            GetDefaultZLCEfficiency = 0.6
        ElseIf strSolarHeatingCollectorType = "Flat plate - glazed" Then
            GetDefaultZLCEfficiency = 0.75
        ElseIf strSolarHeatingCollectorType = "Unglazed" Then
            GetDefaultZLCEfficiency = 0.9
        End If

    End Function

    ''' <summary>
    ''' Returns 0 for any collector type other than the three listed.
    ''' </summary>
    Public Function GetDefaultCollectorHeatLoss(ByVal strSolarHeatingCollectorType As String) As Double

        'This function gets a default Collector Heat Loss for the solar water heating calculation
        'from a given Collector Type


        If strSolarHeatingCollectorType = "Evacuated tube" Then
            GetDefaultCollectorHeatLoss = 3
        ElseIf strSolarHeatingCollectorType = "Flat plate - glazed" Then
            GetDefaultCollectorHeatLoss = 6
        ElseIf strSolarHeatingCollectorType = "Unglazed" Then
            GetDefaultCollectorHeatLoss = 20
        End If

    End Function

#End Region

#Region "PV calculation"

    ''' <summary>
    ''' Credits PV output and its value using a 50% self-use split, plus the saved emissions and
    ''' primary energy. The CO2 "used" PV fields are always reset to 0.
    ''' </summary>
    Private Function CalculateSAP_PV(ByRef Energy As SAP2005Data, ByRef Calculations As CalculationRecord, ByRef CO2 As CO2Record, ByVal fCommunity As Boolean) As Boolean
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim strSQL As String
        Dim strCondition As String
        Dim dblFuelPriceGasElec As Double
        Dim dblFuelPriceElec As Double
        Dim dblEnergyCost As Double
        Dim dblSolarRadiation As Double
        Dim dblShading As Double
        Dim dblProduced As Double
        Dim strFuelType As String

        CalculateSAP_PV = True

        If Energy.PVPresent Then

            'Altered as specified in SCR 534
            dblSolarRadiation = GetSolarRadiation(Energy.PVOrientation, Energy.PVAngle)
            dblShading = GetSolarShading(Energy.PVShading)
            ' Example: 2 kW peak, radiation 1000 and no shading give 0.8 * 2 * 1000 * 1 = 1600
            ' kWh.
            dblProduced = (0.8 * Energy.PVPower * dblSolarRadiation * dblShading)

            If fCommunity Then
                If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                    dblFuelPriceElec = Calculations.dblCommunityOnPeakPrice
                Else
                    dblFuelPriceElec = Calculations.dblCommunityPumpFanPrice
                End If
            Else
                ' Off-peak and 24-hour tariffs, and a dual meter that is not an electric CPSU,
                ' value the self-used half at the pump/fan price. Every other case uses the
                ' on-peak price.
                If Energy.PrimaryHeatingFuel = "Electricity (10-hour off-peak)" Then
                    dblFuelPriceElec = Calculations.dblConventionalPumpFanPrice
                ElseIf Energy.PrimaryHeatingFuel = "Electricity (24-hour)" Then
                    dblFuelPriceElec = Calculations.dblConventionalPumpFanPrice
                ElseIf Energy._MeterType = "Dual" And Not IsElectricCPSU(Energy.WinterOperatingTemperature) Then
                    dblFuelPriceElec = Calculations.dblConventionalPumpFanPrice
                Else
                    dblFuelPriceElec = Calculations.dblConventionalOnPeakPrice
                End If
            End If

            'Now get price of electricity sold to the grid
            strSQL = "FuelType = " & sqlText("Electricity (sold to grid)")
            If sqlOpenDR(Reader, strTableNameFuelPrices, Nothing, strSQL, Nothing, 0, 1) Then
                dblFuelPriceGasElec = Reader("UnitPrice")
            Else
                ' 5.7 is used when no "sold to grid" row is found. The reader is closed on both
                ' paths.
                dblFuelPriceGasElec = 5.7
            End If
            sqlCloseDR(Reader)

            'Assume 50% used
            dblEnergyCost = 0.5

            Calculations.dblField95PV = dblProduced
            'RD_SAP_Spec 5.8 - new 50% rule
            Calculations.dblProducedPricePV = dblEnergyCost * dblFuelPriceElec + (1 - dblEnergyCost) * dblFuelPriceGasElec
            ' The 0.01 scales price times kWh to the cost unit. Example: 1600 kWh at a blended
            ' price of 8 gives 128.
            Calculations.dblField95aPV = Calculations.dblField95PV * Calculations.dblProducedPricePV * 0.01

            'New section for enhancement based on CO2 tables
            strFuelType = "Electricity (displaced from grid)"
            strCondition = "FuelType = " & sqlText(strFuelType)

            'Look up the CO2 emissions/primary energy factors for the electricity sold to the grid
            If sqlOpenDR(Reader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strCondition, Nothing, 0, 1) Then
                Calculations.dblSavedEmissionsPV = Reader("EmissionsFactor") 'These will be negative unless exported electricity is generated off peak
                Calculations.dblSavedPrimaryEnergyPV = Reader("PrimaryEnergyFactor")
            Else
                ' With no factor row, the saved emissions and primary energy come out as 0, so no
                ' CO2 saving is credited.
                Calculations.dblSavedEmissionsPV = 0 'Default to zero if data is not found
                Calculations.dblSavedPrimaryEnergyPV = 0
            End If
            sqlCloseDR(Reader)

            'These results should already be negative as all the factors are negative if the electricity from the PV is coming from renewables
            Calculations.dblField110PV = Calculations.dblField95PV * Calculations.dblSavedEmissionsPV
            Calculations.dblField110PVPrimaryEnergy = Calculations.dblField95PV * Calculations.dblSavedPrimaryEnergyPV

        Else
            Calculations.dblField95PV = 0
            Calculations.dblProducedPricePV = 0
            Calculations.dblField95aPV = 0
            'New CO2 fields
            Calculations.dblSavedEmissionsPV = 0
            Calculations.dblSavedPrimaryEnergyPV = 0
            Calculations.dblField110PV = 0
            Calculations.dblField110PVPrimaryEnergy = 0
        End If

        ' These are reset whether or not PV is present, so earlier runs cannot leave values
        ' behind.
        CO2.dblField96PV = 0
        CO2.dblUsedEmissionsPV = 0
        CO2.dblUsedPrimaryEnergyPV = 0

    End Function

#End Region

#Region "Micro wind turbine calculation"

    ''' <summary>
    ''' Credits micro wind turbine output using a 70% self-use split. Returns False, with the error
    ''' fields set, when the hub is lower than half the rotor diameter. In that case the MWT fields
    ''' in Calculations keep whatever they held before, and only the CO2 fields below are reset.
    ''' </summary>
    Private Function CalculateSAP_MWT(ByRef Energy As SAP2005Data, ByRef Calculations As CalculationRecord, ByRef CO2 As CO2Record, ByVal fCommunity As Boolean) As Boolean

        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim strSQL As String
        Dim dblFuelPriceGasElec As Double
        Dim dblFuelPriceElec As Double
        Dim dblEnergyCost As Double
        Dim dblProduced As Double
        Dim strCondition As String
        Dim strFuelType As String

        Dim a As Double 'Mean windspeed
        Dim Ca As Double 'Sweep area of rotor
        Dim Kv As Double 'Wind shear coefficient
        Dim Kl As Double 'Electrical losses coefficient allowing for inverter efficiency etc.
        Dim Pext As Double 'Total electrical output of extant wind turbine generation in the dwelling
        Dim Dhours As Double
        Dim vref As Double 'Wind speed correction factor

        CalculateSAP_MWT = True

        If Energy.MWT_Present Then

            ' Example: a 3 m rotor needs a hub at least 1.5 m above the ridge.
            If (Energy.MWT_TurbineHeight / Energy.MWT_RotorDiameter) < 0.5 Then
                strErrorMessage = "Height of Turbine Hub above Ridge of Roof (m) MUST be at least half the Rotor Diameter (m)"
                strErrorFieldName = "MWT_TurbineHeight"
                strErrorValue = "Height of Turbine Hub above Ridge of Roof (m) = " & Str(Energy.MWT_TurbineHeight)
                lngErrorPageIndex = 33
                CalculateSAP_MWT = False
            End If

            If CalculateSAP_MWT Then

                'Values taken from SAP 2005 Appendix M
                Kl = 0.24
                Kv = 0.6125

                ' The constant is pi/4, so this is the swept area of the rotor. A 2 m rotor gives
                ' 3.1416 m2.
                Ca = 0.7853981633974483 * Math.Pow(Energy.MWT_RotorDiameter, 2)

                Pext = Ca * Kv * Kl

                vref = GetWindSpeedCorrectionFactor(Energy.MWT_TerrainType, Energy.MWT_TurbineHeight)

                ' The corrected mean wind speed is 5 times the factor for terrain and height.
                a = 5 * vref

                Dhours = 8.766

                ' Output grows with the cube of the wind speed. Example: one 2 m turbine with vref
                ' = 1 gives 3.1416 * 0.6125 * 0.24 * 125 * 1.9 * 8.766 = about 962 kWh.
                dblProduced = Energy.MWT_NoOfTurbines * Pext * (a ^ 3) * 1.9 * Dhours

                ' Without community heating, turbine output always uses the on-peak price,
                ' whatever the meter type, unlike PV.
                If fCommunity Then
                    If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                        dblFuelPriceElec = Calculations.dblCommunityOnPeakPrice
                    Else
                        dblFuelPriceElec = Calculations.dblCommunityPumpFanPrice
                    End If
                Else
                    dblFuelPriceElec = Calculations.dblConventionalOnPeakPrice
                End If

                ' Now get price of electricity sold to the grid
                strSQL = "FuelType = " & sqlText("Electricity (sold to grid)")
                If sqlOpenDR(Reader, strTableNameFuelPrices, Nothing, strSQL, Nothing, 0, 1) Then
                    dblFuelPriceGasElec = Reader("UnitPrice")
                Else
                    ' 5.7 is used when no "sold to grid" row is found.
                    dblFuelPriceGasElec = 5.7
                End If
                sqlCloseDR(Reader)

                dblEnergyCost = 0.7

                Calculations.dblField95MWT = dblProduced
                Calculations.dblProducedPriceMWT = dblEnergyCost * dblFuelPriceElec + (1 - dblEnergyCost) * dblFuelPriceGasElec
                Calculations.dblField95aMWT = Calculations.dblField95MWT * Calculations.dblProducedPriceMWT * 0.01

                'New section for enhancement based on CO2 tables
                strFuelType = "Electricity (displaced from grid)"
                strCondition = "FuelType = " & sqlText(strFuelType)

                'Look up the CO2 emissions/primary energy factors for the electricity sold to the grid
                If sqlOpenDR(Reader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strCondition, Nothing, 0, 1) Then
                    Calculations.dblSavedEmissionsMWT = Reader("EmissionsFactor") 'These will be negative unless exported electricity is generated off peak
                    Calculations.dblSavedPrimaryEnergyMWT = Reader("PrimaryEnergyFactor")
                Else
                    ' With no factor row, no CO2 or primary energy saving is credited.
                    Calculations.dblSavedEmissionsMWT = 0 'Default to zero if data is not found
                    Calculations.dblSavedPrimaryEnergyMWT = 0
                End If
                sqlCloseDR(Reader)

                'These results should already be negative as all the factors are negative if the electricity is coming from renewables
                Calculations.dblField110MWT = Calculations.dblField95MWT * Calculations.dblSavedEmissionsMWT
                Calculations.dblField110MWTPrimaryEnergy = Calculations.dblField95MWT * Calculations.dblSavedPrimaryEnergyMWT

            End If

        Else
            Calculations.dblField95MWT = 0
            Calculations.dblProducedPriceMWT = 0
            Calculations.dblField95aMWT = 0
            'New CO2 fields
            Calculations.dblSavedEmissionsMWT = 0
            Calculations.dblSavedPrimaryEnergyMWT = 0
            Calculations.dblField110MWT = 0
            Calculations.dblField110MWTPrimaryEnergy = 0
        End If

        ' These are always reset, including when validation fails.
        CO2.dblField96MWT = 0
        CO2.dblUsedEmissionsMWT = 0
        CO2.dblUsedPrimaryEnergyMWT = 0

    End Function

#End Region

#Region "Hydro electic calculation"

    ''' <summary>
    ''' Credits hydro electricity with a 40% self-use split. The energy amount is taken as entered
    ''' rather than calculated.
    ''' </summary>
    Private Function CalculateSAP_HE(ByRef Energy As SAP2005Data, ByRef Calculations As CalculationRecord, ByRef CO2 As CO2Record, ByVal fCommunity As Boolean) As Boolean
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim strSQL As String
        Dim strCondition As String
        Dim dblFuelPriceGasElec As Double
        Dim dblFuelPriceElec As Double
        Dim dblEnergyCost As Double
        Dim strFuelType As String

        CalculateSAP_HE = True

        If Energy.HEPresent Then

            If fCommunity Then
                If Contains(Energy.HotWaterHeatingType, "Elec single immersion") Or Contains(Energy.HotWaterHeatingType, "Elec dual immersion") Then
                    dblFuelPriceElec = Calculations.dblCommunityOnPeakPrice
                Else
                    dblFuelPriceElec = Calculations.dblCommunityPumpFanPrice
                End If
            Else
                dblFuelPriceElec = Calculations.dblConventionalOnPeakPrice
            End If

            'Now get price of electricity sold to the grid
            strSQL = "FuelType = " & sqlText("Electricity (sold to grid)")
            If sqlOpenDR(Reader, strTableNameFuelPrices, Nothing, strSQL, Nothing, 0, 1) Then
                dblFuelPriceGasElec = Reader("UnitPrice")
            Else
                dblFuelPriceGasElec = 5.7
            End If
            sqlCloseDR(Reader)

            ' 40% of the output is valued at the household price and 60% at the export price.
            dblEnergyCost = 0.4

            Calculations.dblField95HE = Energy.HEEnergySaved
            Calculations.dblProducedPriceHE = dblEnergyCost * dblFuelPriceElec + (1 - dblEnergyCost) * dblFuelPriceGasElec
            Calculations.dblField95aHE = Calculations.dblField95HE * Calculations.dblProducedPriceHE * 0.01

            'New section for enhancement based on CO2 tables
            strFuelType = "Electricity (displaced from grid)"
            strCondition = "FuelType = " & sqlText(strFuelType)

            'Look up the CO2 emissions/primary energy factors for the electricity sold to the grid
            If sqlOpenDR(Reader, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strCondition, Nothing, 0, 1) Then
                Calculations.dblSavedEmissionsHE = Reader("EmissionsFactor") 'These will be negative unless exported electricity is generated off peak
                Calculations.dblSavedPrimaryEnergyHE = Reader("PrimaryEnergyFactor")
            Else
                Calculations.dblSavedEmissionsHE = 0 'Default to zero if data is not found
                Calculations.dblSavedPrimaryEnergyHE = 0
            End If
            sqlCloseDR(Reader)

            'These results should already be negative as all the factors are negative if the electricity is coming from renewables
            Calculations.dblField110HE = Calculations.dblField95HE * Calculations.dblSavedEmissionsHE
            Calculations.dblField110HEPrimaryEnergy = Calculations.dblField95HE * Calculations.dblSavedPrimaryEnergyHE

        Else
            Calculations.dblField95HE = 0
            ' In this branch the local prices and the split were never assigned, so they hold 0
            ' and the price comes out as 0.
            Calculations.dblProducedPriceHE = (dblEnergyCost * dblFuelPriceElec + (1 - dblEnergyCost) * dblFuelPriceGasElec)
            Calculations.dblField95aHE = Calculations.dblField95HE * Calculations.dblProducedPriceHE * 0.01
            'New CO2 fields
            Calculations.dblSavedEmissionsHE = 0
            Calculations.dblSavedPrimaryEnergyHE = 0
            Calculations.dblField110HE = 0
            Calculations.dblField110HEPrimaryEnergy = 0
        End If

        ' These are always reset, whether or not hydro is present.
        CO2.dblField96HE = 0
        CO2.dblUsedEmissionsHE = 0
        CO2.dblUsedPrimaryEnergyHE = 0

    End Function

#End Region

End Class
