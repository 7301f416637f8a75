' Classifies the free-text hot-water, ventilation, fuel and meter descriptions used by the SAP2009
' module, and turns them into the fuel and tariff names that the module's other calculations
' compare against. The IsWH_ and ventilation predicates answer yes/no questions about a single
' description. GetPrimaryFuelType and GetSecondaryFuelType normalise heating fuels.
' GetWaterFuelType combines their results with a tariff from RDGetElectricityTariff and the
' hot-water type to choose the water-heating fuel. No state is kept between calls. Option Compare
' Text makes every = comparison and Select Case in this module case-insensitive.
Option Compare Text
Option Explicit On


Partial Public Module SAP2009

#Region "Constants used to hard code strings"
    ' These strings must all be in Lifespan.xml  UPDATE_LIFESPAN_TCO_XML
    Public Const Tariff_Standard As String = "Standard"
    ''' <summary>
    ''' These are the only values RDGetElectricityTariff returns. GetWaterFuelType tests its tariff
    ''' argument against Tariff_7, Tariff_10 and Tariff_24. RDGetElectricityTariff also compares the
    ''' raw meter type directly with Tariff_24.
    ''' </summary>
    Public Const Tariff_7 As String = "7-hour"
    Public Const Tariff_10 As String = "10-hour"
    Public Const Tariff_24 As String = "24-hour"

    ''' <summary>
    ''' GetWaterFuelType returns these names for electric water heating, choosing the off-peak (L)
    ''' or on-peak (H) variant from the tariff and the fOffPeak flag. GetPrimaryFuelType and
    ''' GetSecondaryFuelType substitute Fuel_Unspecified for electricity.
    ''' </summary>
    Public Const Fuel_Standard As String = "Electricity (Standard Tariff)"
    Public Const Fuel_7L As String = "Electricity (7-Hour Off-Peak)"
    Public Const Fuel_7H As String = "Electricity (7-Hour On-Peak)"
    Public Const Fuel_10L As String = "Electricity (10-Hour Off-Peak)"
    Public Const Fuel_10H As String = "Electricity (10-Hour On-Peak)"
    Public Const Fuel_24 As String = "Electricity (24 Hour Heating Tariff)"
    Public Const Fuel_Unspecified As String = "Electricity (unspecified tariff)"
    ''' <summary>
    ''' RDGetElectricityTariff compares strBoilerSelect with this value. A heat pump taken from this
    ''' source forces the 10-hour tariff on dual or unknown meters.
    ''' </summary>
    Public Const BOILER_SOURCE_DATABASE_HEAT_PUMP As String = "Product Database (Heat Pumps)"

#End Region

    '====================================================
    '   DECISION FUNCTIONS BRANCHING RDSAP / SAP CALCS  
    '====================================================

#Region "Hotwater"

#Region "Hot Water Functions"

    ''' <summary>
    ''' Tests the same eight phrases as IsWH_From1stHeatingSystem, but through Contains rather than
    ''' equality, so the match is not limited to those exact descriptions.
    ''' </summary>
    Public Function IsWH_FromMainHeatingSystem(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From main heating system") _
            Or Contains(strHotWaterHeatingType, "From combi boiler") _
            Or Contains(strHotWaterHeatingType, "From storage combi boiler") _
            Or Contains(strHotWaterHeatingType, "From CPSU") _
            Or Contains(strHotWaterHeatingType, "From Electric CPSU") _
            Or Contains(strHotWaterHeatingType, "From thermal store") _
            Or Contains(strHotWaterHeatingType, "From micro-cogeneration") _
            Or Contains(strHotWaterHeatingType, "From heat pump")
    End Function

    ''' <summary>
    ''' Uses exact comparisons, so the "(second)" variants return False here and are left to
    ''' IsWH_From2ndHeatingSystem. Under Option Compare Text, "From Electric CPSU" also equals "From
    ''' electric CPSU", the spelling used in GetWaterFuelType.
    ''' </summary>
    Public Function IsWH_From1stHeatingSystem(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "From main heating system" _
            Or strHotWaterHeatingType = "From combi boiler" _
            Or strHotWaterHeatingType = "From storage combi boiler" _
            Or strHotWaterHeatingType = "From CPSU" _
            Or strHotWaterHeatingType = "From Electric CPSU" _
            Or strHotWaterHeatingType = "From thermal store" _
            Or strHotWaterHeatingType = "From micro-cogeneration" _
            Or strHotWaterHeatingType = "From heat pump"
    End Function

    Public Function IsWH_From2ndHeatingSystem(ByVal strHotWaterHeatingType As String) As Boolean
        ' Any description carrying the "(second)" marker counts here. GetWaterFuelType sends every
        ' such description to strPrimaryFuelType2.
        Return Contains(strHotWaterHeatingType, "(second)")
    End Function

    Public Function IsWH_FromMainHeating(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From main heating system")
    End Function

    Public Function IsWH_FromSecondaryHeating(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From secondary heating system")
    End Function

    Public Function IsWH_FromGasBackBoilerSecondary(ByVal strHotWaterHeatingType As String) As Boolean
        ' Exact match only. GetWaterFuelType gives this case the secondary heating fuel, not
        ' "Gas".
        Return strHotWaterHeatingType = "From gas back boiler (secondary)"
    End Function

    Public Function IsWH_FromCommunityScheme(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From community scheme")
    End Function

    Public Function IsWH_FromCombi(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From combi boiler")
    End Function

    Public Function IsWH_FromStorageCombi(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From storage combi boiler")
    End Function

    ''' <summary>
    ''' The trailing 1 means first-system descriptions only. The matching "(second)" forms are
    ''' handled by IsWH_FromCombiOrStorageCombi2.
    ''' </summary>
    Public Function IsWH_FromCombiOrStorageCombi1(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "From combi boiler" _
            Or strHotWaterHeatingType = "From storage combi boiler"
    End Function

    Public Function IsWH_FromCombiOrStorageCombi2(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "From combi boiler (second)" _
            Or strHotWaterHeatingType = "From storage combi boiler (second)"
    End Function

    Public Function IsWH_FromCPSU(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From CPSU")
    End Function

    Public Function IsWH_FromElectricCPSU(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From electric CPSU")
    End Function

    Public Function IsWH_FromThermalStore(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From thermal store")
    End Function

    Public Function IsWH_FromCogen(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From micro-cogeneration")
    End Function

    Public Function IsWH_FromHeatPump(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From heat pump")
    End Function

    Public Function IsWH_FromCirculator(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From circulator built into a gas warm air system")
    End Function

    Public Function IsWH_FromGasBackBoiler(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "From gas back boiler")
    End Function

    Public Function IsWH_ElectricImmersion(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Immersion")
    End Function

    Public Function IsWH_ElectricImmersionSingleOrDual(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "Electric single immersion" _
            Or strHotWaterHeatingType = "Electric dual immersion"
    End Function

    ''' <summary>
    ''' Returns True only when the description matches "Immersion" and the caller's off-peak flag is
    ''' also set. The flag alone gives False.
    ''' </summary>
    Public Function IsWH_ElectricImmersionOffPeak(ByVal strHotWaterHeatingType As String, ByVal fElectricImmersionOffPeak As Boolean) As Boolean
        Return Contains(strHotWaterHeatingType, "Immersion") And fElectricImmersionOffPeak
    End Function

    Public Function IsWH_ElectricInstantaneous(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "Electric instantaneous at point of use"
    End Function

    ''' <summary>
    ''' Matches gas point-of-use heaters only. IsWH_Instantaneous widens this to the electric
    ''' instantaneous case and to the bare phrases without "Gas".
    ''' </summary>
    Public Function IsWH_GasInstantaneous(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Gas single point") _
            Or Contains(strHotWaterHeatingType, "Gas multi point")
    End Function

    ''' <summary>
    ''' Uses the same two phrases as IsNoHotWaterStorage, plus the exact electric instantaneous
    ''' description, which IsNoHotWaterStorage does not include.
    ''' </summary>
    Public Function IsWH_Instantaneous(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "Electric instantaneous at point of use" _
            Or Contains(strHotWaterHeatingType, "single point") _
            Or Contains(strHotWaterHeatingType, "multi point")
    End Function

    Public Function IsWH_BoilerCirculator(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "boiler/circulator")
    End Function

    Public Function IsWH_RangeCooker(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Range cooker")
    End Function

    ''' <summary>
    ''' Covers the gas, LPG and oil range cookers. Solid fuel has its own test, and
    ''' IsWH_HotWaterOnlyBoiler checks the two together.
    ''' </summary>
    Public Function IsWH_RangeCookerGasOil(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Range cooker, gas") _
            Or Contains(strHotWaterHeatingType, "Range cooker, LPG") _
            Or Contains(strHotWaterHeatingType, "Range cooker, oil")
    End Function

    Public Function IsWH_RangeCookerGas(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Range cooker, gas") _
            Or Contains(strHotWaterHeatingType, "Range cooker, LPG")
    End Function

    Public Function IsWH_RangeCookerOil(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Range cooker, oil")
    End Function

    Public Function IsWH_RangeCookerSolidFuel(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "Range cooker, solid fuel")
    End Function

    ''' <summary>
    ''' Combines four predicates. A range cooker description that matches none of the gas, LPG, oil
    ''' or solid fuel phrases is not counted, even though IsWH_RangeCooker would accept it.
    ''' </summary>
    Public Function IsWH_HotWaterOnlyBoiler(ByVal strHotWaterHeatingType As String) As Boolean
        Return IsWH_FromGasBackBoiler(strHotWaterHeatingType) _
            Or IsWH_BoilerCirculator(strHotWaterHeatingType) _
            Or IsWH_RangeCookerGasOil(strHotWaterHeatingType) _
            Or IsWH_RangeCookerSolidFuel(strHotWaterHeatingType)
    End Function

    Public Function IsWH_CommunityHotWaterOnly(ByVal strHotWaterHeatingType As String) As Boolean
        Return strHotWaterHeatingType = "Community scheme - hot water only"
    End Function

    ''' <summary>
    ''' Matches only the single-point and multi-point phrases. "Electric instantaneous at point of
    ''' use" returns False here, though IsWH_Instantaneous treats it as instantaneous.
    ''' </summary>
    Public Function IsNoHotWaterStorage(ByVal strHotWaterHeatingType As String) As Boolean
        Return Contains(strHotWaterHeatingType, "single point") _
            Or Contains(strHotWaterHeatingType, "multi point")
    End Function

#End Region

#End Region

#Region "Ventilation"

    ''' <summary>
    ''' IsMEV accepts four exact descriptions. The balanced/unbalanced pair splits them two and two,
    ''' and the centralised/decentralised pair splits them three and one, so each of the four falls
    ''' into exactly one side of each pair.
    ''' </summary>
    Public Function IsMEV(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Balanced mechanical (heat recovery)" _
            Or strVentilationType = "Balanced mechanical (no heat recovery)" _
            Or strVentilationType = "Mechanical extract (centralised)" _
            Or strVentilationType = "Mechanical extract (decentralised)"
    End Function

    Public Function IsMEVbalanced(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Balanced mechanical (heat recovery)" _
            Or strVentilationType = "Balanced mechanical (no heat recovery)"
    End Function

    Public Function IsMVHR(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Balanced mechanical (heat recovery)"
    End Function

    Public Function IsMVnoHR(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Balanced mechanical (no heat recovery)"
    End Function

    Public Function IsMEVunbalanced(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Mechanical extract (centralised)" _
            Or strVentilationType = "Mechanical extract (decentralised)"
    End Function

    ''' <summary>
    ''' Both balanced systems count as centralised here, so only decentralised mechanical extract is
    ''' left for IsMEVdecentralised.
    ''' </summary>
    Public Function IsMEVcentralised(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Balanced mechanical (heat recovery)" _
            Or strVentilationType = "Balanced mechanical (no heat recovery)" _
            Or strVentilationType = "Mechanical extract (centralised)"
    End Function

    Public Function IsMEVdecentralised(ByVal strVentilationType As String) As Boolean
        Return strVentilationType = "Mechanical extract (decentralised)"
    End Function

#End Region

    '====================================================
    '   GET FUEL TYPES
    '====================================================

#Region "Get Fuel Type Functions"

    ''' <summary>
    ''' Has three outcomes. Exact "Wood pellets" gets the main-heating label. Any description
    ''' matched by Contains on "Electricity" collapses to Fuel_Unspecified, whatever its tariff.
    ''' Everything else is returned unchanged.
    ''' </summary>
    Public Function GetPrimaryFuelType(ByVal strPrimaryHeatingFuel As String) As String
        Dim strPrimaryFuelType As String = Nothing
        If strPrimaryHeatingFuel = "Wood pellets" Then
            strPrimaryFuelType = "Wood pellets (main heating)"
        ElseIf Contains(strPrimaryHeatingFuel, "Electricity") Then
            strPrimaryFuelType = Fuel_Unspecified
        Else
            strPrimaryFuelType = strPrimaryHeatingFuel
        End If
        Return strPrimaryFuelType
    End Function

    Public Function GetSecondaryFuelType(ByVal strSecondaryHeatingType As String) As String
        Dim strSecondaryFuelType As String
        ' Only the exact word "Electricity" is replaced, unlike the Contains test in
        ' GetPrimaryFuelType. For example, "Electricity (7-Hour Off-Peak)" passed as a secondary
        ' fuel comes back unchanged.
        If strSecondaryHeatingType = "Electricity" Then
            strSecondaryFuelType = Fuel_Unspecified
        ElseIf strSecondaryHeatingType = "Wood pellets" Then
            strSecondaryFuelType = "Wood pellets (secondary heating)"
        Else
            strSecondaryFuelType = strSecondaryHeatingType
        End If
        Return strSecondaryFuelType
    End Function

    ''' <summary>
    ''' The branches are tested in order and the first match wins. The result is Nothing for
    ''' community hot-water-only and for any description that no branch recognises, so callers must
    ''' handle Nothing.
    ''' </summary>
    Public Function GetWaterFuelType(ByVal strElectricityTariff As String, _
                                     ByVal strPrimaryFuelType As String, _
                                     ByVal strPrimaryFuelType2 As String, _
                                     ByVal strSecondaryFuelType As String, _
                                     ByVal strHotWaterHeatingType As String, _
                                     ByVal fOffPeak As Boolean) As String

        Dim strWaterFuelType As String = Nothing

        ' Get Hot Water Type    
        If IsWH_CommunityHotWaterOnly(strHotWaterHeatingType) Then
            strWaterFuelType = Nothing
        ElseIf strHotWaterHeatingType = "From main heating system" Then
            ' Every first-system source in this group takes the main heating fuel already
            ' normalised by the caller, typically through GetPrimaryFuelType.
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From micro-cogeneration" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From heat pump" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From combi boiler" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From storage combi boiler" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From CPSU" _
            Or strHotWaterHeatingType = "From electric CPSU" _
            Or strHotWaterHeatingType = "From thermal store" Then
            strWaterFuelType = strPrimaryFuelType

            ' Secondary is Main heating in these cases
        ElseIf strHotWaterHeatingType = "From main heating system (second)" Then
            strWaterFuelType = strPrimaryFuelType2
        ElseIf strHotWaterHeatingType = "From micro-cogeneration (second)" Then
            strWaterFuelType = strPrimaryFuelType2
        ElseIf strHotWaterHeatingType = "From heat pump (second)" Then
            strWaterFuelType = strPrimaryFuelType2
        ElseIf strHotWaterHeatingType = "From combi boiler (second)" Then
            strWaterFuelType = strPrimaryFuelType2
        ElseIf strHotWaterHeatingType = "From storage combi boiler (second)" Then
            strWaterFuelType = strPrimaryFuelType2
        ElseIf strHotWaterHeatingType = "From CPSU (second)" _
            Or strHotWaterHeatingType = "From electric CPSU (second)" _
            Or strHotWaterHeatingType = "From thermal store (second)" Then
            strWaterFuelType = strPrimaryFuelType2

        ElseIf strHotWaterHeatingType = "From secondary heating system" Then
            strWaterFuelType = strSecondaryFuelType
        ElseIf strHotWaterHeatingType = "From gas back boiler (secondary)" Then
            strWaterFuelType = strSecondaryFuelType

            ' Immersion Tank
        ElseIf strHotWaterHeatingType = "Electric immersion" Then
            ' Only the 24-hour tariff changes a plain immersion heater. The 7-hour, 10-hour and
            ' Standard tariffs all give Fuel_Standard.
            If strElectricityTariff = Tariff_24 Then
                strWaterFuelType = Fuel_24
            Else
                strWaterFuelType = Fuel_Standard
            End If

        ElseIf strHotWaterHeatingType = "Electric single immersion" _
            Or strHotWaterHeatingType = "Electric dual immersion" Then
            ' Example: tariff "7-hour" with fOffPeak True gives Fuel_7L. Tariff "Standard" with
            ' fOffPeak False gives Fuel_10H, because every tariff other than 7-hour falls to the
            ' 10-hour pair.
            If strElectricityTariff = Tariff_7 Then
                If fOffPeak Then
                    strWaterFuelType = Fuel_7L
                Else
                    strWaterFuelType = Fuel_7H
                End If
            Else
                If fOffPeak Then
                    strWaterFuelType = Fuel_10L
                Else
                    strWaterFuelType = Fuel_10H
                End If
            End If

        ElseIf strHotWaterHeatingType = "From community scheme" Then
            strWaterFuelType = strPrimaryFuelType

            ' Instantaneous
        ElseIf strHotWaterHeatingType = "Electric instantaneous at point of use" Then
            ' Instantaneous electric heating never gets an off-peak name. The 7-hour and 10-hour
            ' tariffs pick their on-peak fuel, and 24-hour or Standard give Fuel_Standard.
            If strElectricityTariff = Tariff_7 Then
                strWaterFuelType = Fuel_7H
            ElseIf strElectricityTariff = Tariff_10 Then
                strWaterFuelType = Fuel_10H
            Else
                strWaterFuelType = Fuel_Standard
            End If

        ElseIf IsWH_GasInstantaneous(strHotWaterHeatingType) Then
            strWaterFuelType = "Gas"

        ElseIf Contains(strHotWaterHeatingType, "From gas back boiler") Then
            strWaterFuelType = "Gas"

            ' Gas Boiler/Circulator
        ElseIf Contains(strHotWaterHeatingType, "From circulator built into a gas warm air system") Then
            If strPrimaryFuelType = "Gas" Then
                strWaterFuelType = "Gas"
            ElseIf strPrimaryFuelType = "LPG" Then
                strWaterFuelType = "LPG"
            ElseIf strPrimaryFuelType = "LNG" Then
                strWaterFuelType = "LNG"
            ElseIf strPrimaryFuelType = "Bottled LPG" Then
                strWaterFuelType = "Bottled LPG"
            ElseIf strPrimaryFuelType = "LPG (subject to Special Condition 18)" Then
                strWaterFuelType = "LPG (subject to Special Condition 18)"
            Else
                strWaterFuelType = "Gas"
            End If
        ElseIf strHotWaterHeatingType = "Gas boiler/circulator" Then
            strWaterFuelType = "Gas"
        ElseIf strHotWaterHeatingType = "LPG boiler/circulator" Then
            strWaterFuelType = "LPG"
        ElseIf strHotWaterHeatingType = "Bottled LPG boiler/circulator" Then
            strWaterFuelType = "Bottled LPG"
        ElseIf strHotWaterHeatingType = "Oil boiler/circulator" Then
            strWaterFuelType = "Oil"
        ElseIf strHotWaterHeatingType = "Solid fuel boiler/circulator" Then
            ' Solid fuel boiler/circulators are costed as smokeless fuel, not as the main heating
            ' fuel.
            strWaterFuelType = "Smokeless fuel"

            ' Range Cookers
        ElseIf Contains(strHotWaterHeatingType, "Range cooker, gas") Then
            strWaterFuelType = "Gas"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker, LPG") Then
            strWaterFuelType = "LPG"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker, oil") Then
            strWaterFuelType = "Oil"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker, solid fuel") Then
            strWaterFuelType = "Smokeless Fuel"
        End If

        Return strWaterFuelType

    End Function

    ''' <summary>
    ''' Folds variant fuels onto their base fuel: LNG to Gas, both LPG variants to LPG, and the
    ''' listed bio and mineral liquids to Oil. Any value not listed is returned unchanged, and
    ''' matching ignores case under Option Compare Text.
    ''' </summary>
    Public Function ChangeFuelToGasOrLPG(ByVal strFuel As String) As String
        Select Case strFuel
            Case "LNG"
                strFuel = "Gas"
            Case "Bottled LPG"
                strFuel = "LPG"
            Case "LPG (subject to Special Condition 18)"
                strFuel = "LPG"
            Case "Biodiesel from any biomass source"     ' New for PCDF 283
                strFuel = "Oil"
            Case "Biodiesel from used cooking oil"       ' New for PCDF 283
                strFuel = "Oil"
            Case "Rapeseed oil"                          ' New for PCDF 283
                strFuel = "Oil"
            Case "Mineral oil or liquid biofuel"         ' New for PCDF 246
                strFuel = "Oil"
            Case "B30K"                                  ' New for PCDF 246
                strFuel = "Oil"
            Case "Bioethanol from any biomass source"    ' New for PCDF 283
                strFuel = "Oil"
        End Select
        Return strFuel
    End Function

    ''' <summary>
    ''' Same mapping as ChangeFuelToGasOrLPG except that "Bottled LPG" is kept. For example,
    ''' "Bottled LPG" becomes "LPG" there but comes back unchanged here.
    ''' </summary>
    Public Function ChangeFuelToGasOrLPG_Secondary(ByVal strFuel As String) As String
        Select Case strFuel
            Case "LNG"
                strFuel = "Gas"
            Case "LPG (subject to Special Condition 18)"
                strFuel = "LPG"
            Case "Biodiesel from any biomass source"     ' New for PCDF 283
                strFuel = "Oil"
            Case "Biodiesel from used cooking oil"       ' New for PCDF 283
                strFuel = "Oil"
            Case "Rapeseed oil"                          ' New for PCDF 283
                strFuel = "Oil"
            Case "Mineral oil or liquid biofuel"         ' New for PCDF 246
                strFuel = "Oil"
            Case "B30K"                                  ' New for PCDF 246
                strFuel = "Oil"
            Case "Bioethanol from any biomass source"    ' New for PCDF 283
                strFuel = "Oil"
        End Select
        Return strFuel
    End Function

#End Region

    '====================================================
    '   RDSAP10 Survey routines
    '====================================================

#Region "RDSAP 10 Survey Functions"
    ''' <summary>
    ''' Example: meter "Dual" with a heat pump type gives "10-hour". Meter "Unknown" with "Storage
    ''' rads off peak" gives "7-hour". Meter "Unknown" with no heating arguments gives "Standard".
    ''' The optional arguments default to Nothing when a caller only has a meter type.
    ''' </summary>
    Public Function RDGetElectricityTariff(ByVal strMeterType As String, _
                                    Optional ByVal strBoilerSelect As String = Nothing, _
                                    Optional ByVal strPrimaryHeatingType3 As String = Nothing, _
                                    Optional ByVal strPrimaryHeatingType4 As String = Nothing) As String

        Dim strElectricityTariff As String = Nothing

        ' Unknown meters are put through the same electric-heating checks as dual meters, so the
        ' tariff can be inferred from the heating system.
        If strMeterType = "Dual" _
            Or strMeterType = "Unknown" Then

            ' Any of these heating conditions gives the 10-hour tariff, even on a dual meter. A
            ' heat pump is detected either through the product database source or through the
            ' heating type.
            If IsMH_ElectricCPSU(strPrimaryHeatingType4) _
                Or IsMH_DirectActingElectricBoiler(strPrimaryHeatingType4) _
                Or strBoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP _
                Or IsMH_HeatPump(strPrimaryHeatingType3) _
                Or strPrimaryHeatingType3 = "Electric room htrs" Then
                strElectricityTariff = Tariff_10

            ElseIf strMeterType = "Dual" Then
                strElectricityTariff = Tariff_7

            ElseIf strPrimaryHeatingType3 = "Electric underfloor htg" _
                And (strPrimaryHeatingType4 = "In concrete slab" _
                    Or strPrimaryHeatingType4 = "Integrated") Then
                strElectricityTariff = Tariff_7

            ElseIf strPrimaryHeatingType3 = "Storage rads off peak" Then
                strElectricityTariff = Tariff_7

            Else
                strElectricityTariff = Tariff_Standard
            End If

        ElseIf strMeterType = Tariff_24 Then
            strElectricityTariff = Tariff_24

        Else
            ' Any other meter value, including Nothing, gives the Standard tariff.
            strElectricityTariff = Tariff_Standard
        End If
        Return strElectricityTariff

    End Function

#End Region

End Module
