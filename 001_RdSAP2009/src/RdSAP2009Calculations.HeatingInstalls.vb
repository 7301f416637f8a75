' Rewrites the heating fields of an RdSAP2009Data record in place to model an upgrade to electric
' storage heaters, a gas condensing boiler or a condensing CPSU. Each install routine first clears
' the class-level strElectricityTariff and sets the descriptive heating type fields. It then looks
' up the first matching SAP_HeatingSystems row to fill the group, fan-assisted, warm-air and
' condensing flags, uses fixed fallbacks when nothing is read, and returns whether a row was
' found. CopyMainHeatingSystem1 mirrors whatever the first main system holds at call time into the
' _2 fields. Option Compare Text makes literal comparisons such as "None" or "Gas"
' case-insensitive.
Option Compare Text
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports Aspose.Pdf.Kit

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    ''' <summary>
    ''' Turns the primary system into fan storage heaters with automatic charge control at 100%
    ''' efficiency, and can also switch hot water to a dual immersion on a large insulated cylinder.
    ''' When fChangeFuelToOffPeak is False, the existing fuel and meter type stay in place and feed
    ''' the lookup, so an unmatched combination falls back to the defaults below.
    ''' </summary>
    Public Function InstallStorageHeaters(ByRef RE_Enhanced As RdSAP2009Data, ByRef Energy_Normal As SAP2009Data, _
                            Optional ByVal fChangeFuelToOffPeak As Boolean = True, Optional ByVal fChangeImmersion As Boolean = True) As Boolean

        ' Achieves the equivalent of SAP table 4g

        Dim dr As SqlDataReader = Nothing
        ' Stays False when the connection cannot be opened or no row matches, and it is the value
        ' returned to the caller.
        Dim fHeatingSystemFound As Boolean = False

        ' Clears the shared class-level tariff so no value from an earlier run remains in it while
        ' this record is rebuilt.
        strElectricityTariff = Nothing

        ' Primary heating system
        RE_Enhanced.PrimaryHeatingType1 = "Individual heating system"
        If fChangeFuelToOffPeak Then
            RE_Enhanced.PrimaryHeatingType2 = "Electricity"
            RE_Enhanced.MeterType = "Dual"
        End If
        ' The boiler identity fields are reset to N/A and BoilerCode to 0, so no previously
        ' selected product data carries over to the storage heaters.
        RE_Enhanced.BoilerSelect = BOILER_SOURCE_LIST
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.PrimaryHeatingType3 = "Storage rads off peak"
        RE_Enhanced.PrimaryHeatingType4 = "Fan storage htrs"
        RE_Enhanced.PrimaryHeatingControlType = "Automatic charge control"
        RE_Enhanced.BoilerEfficiency = 100
        RE_Enhanced.FlueType = s_NA
        RE_Enhanced.FanAssistedPresent = False
        RE_Enhanced.PrimaryHeatingEmitterType = s_NA
        RE_Enhanced.MainsGasAvailable = False
        RE_Enhanced.BoilerCode = 0

        ' Criteria match the four type fields just assigned and skip rows flagged ExcludeRDSAP;
        ' the same clause is built in each install routine.
        Dim strSql As String = Nothing
        strSql = strSql & "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        strSql = strSql & "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        strSql = strSql & "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        strSql = strSql & "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "
        strSql = strSql & "ExcludeRDSAP = 0"

        If sqlOpenConnection Then

            ' Only the first row the reader returns is used; its WarmAir flag is turned into a
            ' count of 0 or 1.
            If sqlOpenDR(dr, "SAP_HeatingSystems", Nothing, strSql, Nothing, 0, 1) Then
                fHeatingSystemFound = True
                RE_Enhanced.PrimaryHeatingGroup = dr.Item("Group")
                RE_Enhanced.AutoFanAssisted = dr.Item("AutoFanAssisted")
                If dr.Item("WarmAir") Then
                    RE_Enhanced.NoOfWarmAir = 1
                Else
                    RE_Enhanced.NoOfWarmAir = 0
                End If
                RE_Enhanced.CondensingBoiler = dr.Item("Condensing")
            End If
            ' Reader and connection are closed whether or not a row was found, but only inside the
            ' branch where the connection opened.
            sqlCloseDR(dr)
            sqlCloseConnection()
        End If

        ' Fallback group 4 is used here, while both boiler routines fall back to group 1.
        If Not fHeatingSystemFound Then
            RE_Enhanced.PrimaryHeatingGroup = 4
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        ' Secondary heating system
        If RE_Enhanced.SecondaryHeatingType1 = "None" Then
            ' An existing secondary system is kept; only a record with none gets electric panel
            ' heaters.
            RE_Enhanced.SecondaryHeatingType1 = "Electricity"
            RE_Enhanced.SecondaryHeatingType2 = "Panel, conv or radiant emitters"
        End If

        ' Electric immersion
        If fChangeImmersion Then
            RE_Enhanced.WaterHeatingType = "Electric dual immersion"
            ' Without the off-peak change, ElectricImmersionOffPeak keeps whatever value the
            ' record already had, and that value drives the fuel choice below.
            If fChangeFuelToOffPeak Then
                RE_Enhanced.ElectricImmersionOffPeak = True
            End If
            ' The water fuel depends on the tariff and the off-peak flag: with Tariff_7 and
            ' off-peak True the result is Fuel_7L, with off-peak False it is Fuel_7H; Tariff_10
            ' splits the same way, a 24-hour tariff has a single fuel, and any other result gives
            ' the standard fuel.
            Dim strTariff As String = RDGetElectricityTariff(RE_Enhanced.MeterType, RE_Enhanced.BoilerSelect, RE_Enhanced.PrimaryHeatingType3, RE_Enhanced.PrimaryHeatingType4)
            If strTariff = Tariff_7 Then
                RE_Enhanced.WaterHeatingFuel = IIf(RE_Enhanced.ElectricImmersionOffPeak, Fuel_7L, Fuel_7H)
            ElseIf strTariff = Tariff_10 Then
                RE_Enhanced.WaterHeatingFuel = IIf(RE_Enhanced.ElectricImmersionOffPeak, Fuel_10L, Fuel_10H)
            ElseIf strTariff = Tariff_24 Then
                RE_Enhanced.WaterHeatingFuel = Fuel_24
            Else
                RE_Enhanced.WaterHeatingFuel = Fuel_Standard
            End If
            ' The fuel code is fixed at 39 whichever water fuel the tariff selected above.
            RE_Enhanced.FuelCodeWater = 39
            RE_Enhanced.CylinderSize = "Large (Greater than 170 litres)"
            RE_Enhanced.CylinderInsulationType = "Foam"
            RE_Enhanced.CylinderInsulationThickness = "50mm"
            RE_Enhanced.CylinderStatPresent = True
        End If

        Return fHeatingSystemFound

    End Function


    ''' <summary>
    ''' Replaces the primary system with a 90% SEDBUK 2005 condensing gas boiler, choosing a combi
    ''' or a regular boiler, and resets controls, flue, emitters, secondary heating and optionally
    ''' the cylinder and meter. Energy_Normal is read only to decide whether the baseline dwelling
    ''' had no stored hot water.
    ''' </summary>
    Public Function InstallGasCondensingBoiler(ByRef RE_Enhanced As RdSAP2009Data, ByVal Energy_Normal As SAP2009Data, _
                        Optional ByVal fChangeFuelToGas As Boolean = False, Optional ByVal fChangeCylinder As Boolean = True, _
                        Optional ByVal fInstallCylinderStat As Boolean = False, Optional ByVal fChangeMeterType As Boolean = False, _
                        Optional ByVal fKeepZoneControl As Boolean = True) As Boolean

        Dim dr As SqlDataReader = Nothing
        Dim fHeatingSystemFound As Boolean = False

        strElectricityTariff = Nothing

        ' A baseline with zero stored hot-water volume is treated as combi; a record already
        ' heated from a storage combi also counts as combi and forces the cylinder change so its
        ' water heating is rewritten.
        Dim fCombiBoiler As Boolean = (Energy_Normal.OtherHotWaterVolume = 0)
        Dim fCombiBoiler_RE As Boolean = (RE_Enhanced.WaterHeatingType = "From storage combi boiler")
        If fCombiBoiler_RE Then fChangeCylinder = True

        ' Primary heating system
        RE_Enhanced.NoOfHeatedRooms = RE_Enhanced.NoOfRooms
        RE_Enhanced.PrimaryHeatingType1 = "Individual heating system"
        ' Without fChangeFuelToGas the current fuel is kept, and it is what both the lookup and
        ' the water fuel below use.
        If fChangeFuelToGas Then RE_Enhanced.PrimaryHeatingType2 = "Gas"
        RE_Enhanced.BoilerSelect = "Manufacturers Data - SEDBUK 2005"
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.BoilerEfficiency = 90
        ' Combi choice gives heating code 113, and the regular boiler gives 102; the type strings
        ' must match a SAP_HeatingSystems row, or the fallbacks apply.
        If fCombiBoiler Or fCombiBoiler_RE Then
            RE_Enhanced.PrimaryHeatingType3 = "Gas boilers pre 1998, fan assisted flue"
            RE_Enhanced.PrimaryHeatingType4 = "Condensing combi"
            RE_Enhanced.HeatingCodePrimary = 113
        Else
            RE_Enhanced.PrimaryHeatingType3 = "Gas boilers post 1998"
            RE_Enhanced.PrimaryHeatingType4 = "Condensing, auto ignition"
            RE_Enhanced.HeatingCodePrimary = 102
        End If

        ' Heating controls
        If RE_Enhanced.PrimaryHeatingControlType <> "Time and temperature zone control" Or Not fKeepZoneControl Then
            ' Existing controls are replaced unless they are already zone control and
            ' fKeepZoneControl is True; for example, zone control with fKeepZoneControl False
            ' still becomes programmer, room thermostat and TRVs with code 2106.
            RE_Enhanced.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs"
            RE_Enhanced.HeatingCodeControls = 2106
        End If

        ' Flue etc
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = True
        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        RE_Enhanced.BoilerCode = 0

        Dim strSql As String = Nothing
        strSql = strSql & "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        strSql = strSql & "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        strSql = strSql & "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        strSql = strSql & "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "
        strSql = strSql & "ExcludeRDSAP = 0"

        If sqlOpenConnection Then

            If sqlOpenDR(dr, "SAP_HeatingSystems", Nothing, strSql, Nothing, 0, 1) Then
                fHeatingSystemFound = True
                RE_Enhanced.PrimaryHeatingGroup = dr.Item("Group")
                RE_Enhanced.AutoFanAssisted = dr.Item("AutoFanAssisted")
                If dr.Item("WarmAir") Then
                    RE_Enhanced.NoOfWarmAir = 1
                Else
                    RE_Enhanced.NoOfWarmAir = 0
                End If
                RE_Enhanced.CondensingBoiler = dr.Item("Condensing")
            End If
            sqlCloseDR(dr)
            sqlCloseConnection()
        End If

        If Not fHeatingSystemFound Then
            RE_Enhanced.PrimaryHeatingGroup = 1
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        ' Secondary heating (remove if fan/portable electric heaters used or assumed)
        If RE_Enhanced.SecondaryHeatingType2 = "Portable electric htrs" Or fSecondaryHeatingAssumed Then
            ' Portable heaters, or a secondary system flagged as assumed by the class-level
            ' fSecondaryHeatingAssumed, are removed. The class-level dblBoilerFraction2 is written
            ' back only when systems were switched and it is positive.
            RE_Enhanced.SecondaryHeatingType1 = "None"
            RE_Enhanced.SecondaryHeatingType2 = s_NA
            If fHeatingSystemsSwitched And dblBoilerFraction2 > 0 Then
                RE_Enhanced.BoilerFraction_2 = dblBoilerFraction2
            End If
        End If

        If fChangeMeterType Then RE_Enhanced.MeterType = "Single"
        If fChangeCylinder Then
            ' A combi has no cylinder, so every cylinder field becomes N/A and both stat and timer
            ' are off; water fuel follows the primary fuel in both branches.
            If fCombiBoiler Or fCombiBoiler_RE Then
                RE_Enhanced.WaterHeatingType = "From combi boiler"
                RE_Enhanced.WaterHeatingFuel = RE_Enhanced.PrimaryHeatingType2
                RE_Enhanced.CylinderSize = s_NA
                RE_Enhanced.CylinderInsulationType = s_NA
                RE_Enhanced.CylinderInsulationThickness = s_NA
                RE_Enhanced.CylinderStatPresent = False
                RE_Enhanced._TimerPresent = False
            Else
                RE_Enhanced.WaterHeatingType = "From main heating system"
                RE_Enhanced.WaterHeatingFuel = RE_Enhanced.PrimaryHeatingType2
                ' Solar water heating takes the medium cylinder instead of the normal one.
                If RE_Enhanced.SolarHeatingPresent Then
                    RE_Enhanced.CylinderSize = "Medium (131-170 litres)"
                Else
                    RE_Enhanced.CylinderSize = "Normal (90-130 litres)"
                End If
                RE_Enhanced.CylinderInsulationType = "Foam"
                RE_Enhanced.CylinderInsulationThickness = "50mm"
                RE_Enhanced.CylinderStatPresent = True
                RE_Enhanced._TimerPresent = True
            End If
        ElseIf (Not fChangeCylinder) And fInstallCylinderStat Then
            RE_Enhanced.CylinderStatPresent = True
            If fCombiBoiler Then
                RE_Enhanced._TimerPresent = False
            Else
                RE_Enhanced._TimerPresent = True
            End If
        End If

        Return fHeatingSystemFound

    End Function


    ''' <summary>
    ''' Copies the first main heating system into the second system's fields. Boiler manufacturer,
    ''' model and version become N/A rather than copied, and controls other than zone control are
    ''' replaced by programmer, room thermostat and TRVs with code 2106, with no option to keep
    ''' them.
    ''' </summary>
    Public Sub CopyMainHeatingSystem1(ByRef RE_Enhanced As RdSAP2009Data)

        ' Copy primary heating to the second main heating system
        RE_Enhanced.PrimaryHeatingType1_2 = "Individual heating system"
        RE_Enhanced.PrimaryHeatingType2_2 = RE_Enhanced.PrimaryHeatingType2
        RE_Enhanced.BoilerSelect_2 = RE_Enhanced.BoilerSelect
        RE_Enhanced.BoilerManufacturer_2 = s_NA
        RE_Enhanced.BoilerModel_2 = s_NA
        RE_Enhanced.BoilerVersion_2 = s_NA
        RE_Enhanced.BoilerCode_2 = RE_Enhanced.BoilerCode
        RE_Enhanced.PrimaryHeatingType3_2 = RE_Enhanced.PrimaryHeatingType3
        RE_Enhanced.PrimaryHeatingType4_2 = RE_Enhanced.PrimaryHeatingType4
        RE_Enhanced.HeatingCodePrimary_2 = RE_Enhanced.HeatingCodePrimary
        RE_Enhanced.BoilerEfficiency_2 = RE_Enhanced.BoilerEfficiency
        RE_Enhanced.PrimaryHeatingControlType_2 = RE_Enhanced.PrimaryHeatingControlType
        RE_Enhanced.HeatingCodeControls_2 = RE_Enhanced.HeatingCodeControls
        If RE_Enhanced.PrimaryHeatingControlType_2 <> "Time and temperature zone control" Then
            RE_Enhanced.PrimaryHeatingControlType_2 = "Programmer, room thermostat and TRVs"
            RE_Enhanced.HeatingCodeControls_2 = 2106
        End If
        RE_Enhanced.FlueType_2 = RE_Enhanced.FlueType
        RE_Enhanced.FanAssistedPresent_2 = RE_Enhanced.FanAssistedPresent
        RE_Enhanced.PrimaryHeatingEmitterType_2 = RE_Enhanced.PrimaryHeatingEmitterType
        RE_Enhanced.PrimaryHeatingGroup_2 = RE_Enhanced.PrimaryHeatingGroup
        RE_Enhanced.AutoFanAssisted_2 = RE_Enhanced.AutoFanAssisted
        RE_Enhanced.NoOfWarmAir_2 = RE_Enhanced.NoOfWarmAir
        RE_Enhanced.CondensingBoiler_2 = RE_Enhanced.CondensingBoiler

    End Sub


    ''' <summary>
    ''' Replaces the primary system with a 90% condensing combined primary storage unit with
    ''' standard controls and room-sealed fan flue, and serves hot water from that unit without a
    ''' separate cylinder. PrimaryHeatingType1 is left as it stands, so the lookup matches on the
    ''' record's existing heating type.
    ''' </summary>
    Public Function InstallCondensingCPSU(ByRef RE_Enhanced As RdSAP2009Data, ByVal Energy_Normal As SAP2009Data, _
                        Optional ByVal fChangeFuelToGas As Boolean = False) As Boolean

        ' Achieves the equivalent of SAP table 4g

        Dim dr As SqlDataReader = Nothing
        Dim fHeatingSystemFound As Boolean = False

        strElectricityTariff = Nothing

        ' Primary heating system
        RE_Enhanced.NoOfHeatedRooms = RE_Enhanced.NoOfRooms
        If fChangeFuelToGas Then RE_Enhanced.PrimaryHeatingType2 = "Gas"
        RE_Enhanced.BoilerSelect = "Manufacturers Data - SEDBUK 2005"
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.BoilerEfficiency = 90
        RE_Enhanced.PrimaryHeatingType3 = "Combined primary storage unit"
        RE_Enhanced.PrimaryHeatingType4 = "Auto ignition, condensing"
        RE_Enhanced.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs"
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = True
        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        ' Mains gas is marked available when the fuel is changed to gas or is already gas.
        RE_Enhanced.MainsGasAvailable = fChangeFuelToGas OrElse (RE_Enhanced.PrimaryHeatingType2 = "Gas")
        RE_Enhanced.BoilerCode = 0

        Dim strSql As String = Nothing
        strSql = strSql & "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        strSql = strSql & "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        strSql = strSql & "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        strSql = strSql & "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "
        strSql = strSql & "ExcludeRDSAP = 0"

        If sqlOpenConnection Then

            If sqlOpenDR(dr, "SAP_HeatingSystems", Nothing, strSql, Nothing, 0, 1) Then
                fHeatingSystemFound = True
                RE_Enhanced.PrimaryHeatingGroup = dr.Item("Group")
                RE_Enhanced.AutoFanAssisted = dr.Item("AutoFanAssisted")
                If dr.Item("WarmAir") Then
                    RE_Enhanced.NoOfWarmAir = 1
                Else
                    RE_Enhanced.NoOfWarmAir = 0
                End If
                RE_Enhanced.CondensingBoiler = dr.Item("Condensing")
            End If
            sqlCloseDR(dr)
            sqlCloseConnection()
        End If

        ' Fallback values match those used for the gas condensing boiler.
        If Not fHeatingSystemFound Then
            RE_Enhanced.PrimaryHeatingGroup = 1
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        ' Cylinder
        RE_Enhanced.WaterHeatingType = "From CPSU"
        ' With hot water from the CPSU, the cylinder size and insulation are N/A and there is no
        ' cylinder stat, but the timer is set on.
        RE_Enhanced.CylinderSize = s_NA
        RE_Enhanced.CylinderInsulationType = s_NA
        RE_Enhanced.CylinderInsulationThickness = s_NA
        RE_Enhanced.CylinderStatPresent = False
        RE_Enhanced._TimerPresent = True

        Return fHeatingSystemFound

    End Function

End Class
