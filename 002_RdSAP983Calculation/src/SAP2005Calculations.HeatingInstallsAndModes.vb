' Models installing a condensing gas boiler or a condensing combined primary storage unit by
' rewriting a reduced RdSAP record in place, then looking up that record's heating group and
' boiler flags in the "983 RdSAP2005-SAP - Heating Systems" table. Each install function sets
' PrimaryHeatingType1 to 4 before it builds its query, so the lookup always sees the new values;
' if the connection or lookup fails, group 1 defaults are written and the function returns False.
' Worksheet mode flags are stored in class fields through paired Set and Get functions.
' GetTargetBoilerEfficiency picks a target efficiency from fuel, heating type, boiler type and
' options, and region, testing its cases in a fixed order. Option Compare Text makes every string
' = and <> below case-insensitive, so "gas" matches "Gas".
Option Compare Text

Imports System.Math
Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    '==================================================================================================================================================
    ' GLOBAL VARIABLES
    '==================================================================================================================================================
#Region "GLOBAL VARIABLES"

#End Region
    '==================================================================================================================================================

    '==================================================================================================================================================
    ' INSTALL HEATING SYSTEMS
    '==================================================================================================================================================
#Region "INSTALL HEATING SYSTEMS"

    ' Install Gas Condensing Boiler 
#Region "Install Gas Condensing Boiler"
    ' Set RdSAP data to be Efficiency Group B and C with gas as the heating fuel

    Public Function InstallGasCondensingBoiler(ByRef RE_Enhanced As SAP2005DataReduced, _
                                               ByVal Energy_Normal As SAP2005Data, _
                                               Optional ByVal fChangeFuelToGas As Boolean = False, _
                                               Optional ByVal fChangeCylinder As Boolean = True, _
                                               Optional ByVal fInstallCylinderStat As Boolean = False) As Boolean

        ' SqlDR stays Nothing unless sqlOpenDR fills it; fCorrectBoiler becomes True only when a
        ' table row is read, and it is the function's result.
        Dim SqlDR As SqlDataReader = Nothing
        Dim fCorrectBoiler As Boolean = False

        ' Zero other hot water volume in the unchanged energy data selects the combi path; any
        ' non-zero volume, such as 120, selects the regular boiler path.
        Dim fBathWater As Boolean = (Energy_Normal.OtherHotWaterVolume = 0)
        ' Read before WaterHeatingType is overwritten further down, so it reflects the dwelling's
        ' existing water heating.
        Dim fCombiBoiler As Boolean = (RE_Enhanced.WaterHeatingType = "Storage combi boiler")

        ' fAllRadiatorsBath is set False below and nothing in this function changes it, so the
        ' control choice depends only on the existing control type, and the emitter is always
        ' Radiators.
        Dim fAllRadiatorsBath As Boolean
        Dim sCriteriaPHT As String

        ' Combi Boiler with Storage sized to satisfy RdSAP domestic hot water volume
        ' Hang Storage Cylinder from main heating for RdSAP 
        If fCombiBoiler Then fChangeCylinder = True

        ' Standard Data
        fAllRadiatorsBath = False
        ' The new system is taken to heat every room.
        RE_Enhanced.NoOfHeatedRooms = RE_Enhanced.NoOfRooms
        RE_Enhanced.PrimaryHeatingType1 = "Local boiler/heat source"
        ' Without fChangeFuelToGas the existing fuel stays and goes into the lookup, so an LPG
        ' record is matched against LPG rows.
        If fChangeFuelToGas Then RE_Enhanced.PrimaryHeatingType2 = "Gas"
        RE_Enhanced.BoilerSelect = "Manufacturers Declared Value"
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        ' Fixed 90% declared efficiency to go with "Manufacturers Declared Value", with
        ' manufacturer, model and version cleared to s_NA.
        RE_Enhanced.BoilerEfficiency = 90.0#
        ' These type and option strings must equal a table row's BoilerType and BoilerOptions,
        ' ignoring case, or the lookup below finds nothing and the group 1 defaults apply.
        If (fBathWater Or fCombiBoiler) Then
            RE_Enhanced.PrimaryHeatingType3 = "Gas boilers pre 1998, fan assisted flue"
            RE_Enhanced.PrimaryHeatingType4 = "Condensing combi"
        Else
            RE_Enhanced.PrimaryHeatingType3 = "Gas boilers post 1998"
            RE_Enhanced.PrimaryHeatingType4 = "Condensing, auto ignition"
        End If
        ' An existing "Zone ctl" is kept; any other control type is upgraded to programmer, room
        ' thermostat and TRVs.
        If (fAllRadiatorsBath Or RE_Enhanced.PrimaryHeatingControlType = "Zone ctl") Then
            RE_Enhanced.PrimaryHeatingControlType = "Zone ctl"
        Else
            RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
        End If
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = True
        If fAllRadiatorsBath Then
            RE_Enhanced.PrimaryHeatingEmitterType = "Underfloor"
        Else
            RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        End If
        ' Clears the link to a boiler database entry, matching the declared-value selection above.
        RE_Enhanced.BoilerDatabaseVersion = s_NA
        RE_Enhanced.BoilerDatabaseDate = Nothing
        RE_Enhanced.BoilerCode = 0

        ' Retrieve Primary Heating Group
        sCriteriaPHT = Nothing
        ' The criteria string is built from the four type fields just set, each passed through
        ' sqlText; ExcludeRDSAP = 0 keeps out rows flagged as excluded from RdSAP.
        sCriteriaPHT &= "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        sCriteriaPHT &= "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        sCriteriaPHT &= "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        sCriteriaPHT &= "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "
        sCriteriaPHT &= "ExcludeRDSAP = 0"
        If sqlOpenConnection() Then
            ' On success the reader is on a matching row, whose Group, AutoFanAssisted, WarmAir
            ' and Condensing columns are copied into the record.
            If sqlOpenDR(SqlDR, "983 RdSAP2005-SAP - Heating Systems", Nothing, sCriteriaPHT, Nothing, 0, 1) Then
                fCorrectBoiler = True
                RE_Enhanced.PrimaryHeatingGroup = CInt(SqlDR.Item("Group"))
                RE_Enhanced.AutoFanAssisted = CBool(SqlDR.Item("AutoFanAssisted"))
                ' The WarmAir flag is stored as a count of 0 or 1.
                If CBool(SqlDR.Item("WarmAir")) Then RE_Enhanced.NoOfWarmAir = 1 Else RE_Enhanced.NoOfWarmAir = 0
                RE_Enhanced.CondensingBoiler = CBool(SqlDR.Item("Condensing"))
            End If
            ' Reader and connection are closed whether or not a row was found, but only when the
            ' connection opened.
            sqlCloseDR(SqlDR)
            sqlCloseConnection()
        End If
        ' Covers both a failed connection and no matching row: group 1, not condensing, no warm
        ' air; the caller sees False.
        If Not fCorrectBoiler Then
            RE_Enhanced.PrimaryHeatingGroup = 1
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        ' Data Related to Secondary Heating 
        If RE_Enhanced.SecondaryHeatingType2 = "Portable electric htrs" Then
            RE_Enhanced.SecondaryHeatingType1 = "None"
            RE_Enhanced.SecondaryHeatingType2 = s_NA
        End If

        ' Data Related to DHW System
        If (fChangeCylinder) Then
            ' A storage combi always reaches here because fChangeCylinder was forced True, and it
            ' becomes a plain "Combi boiler" with all cylinder fields set to s_NA.
            If (fBathWater Or fCombiBoiler) Then
                ' Combi Boilers
                RE_Enhanced.WaterHeatingType = "Combi boiler"
                RE_Enhanced.CylinderSize = s_NA
                RE_Enhanced.CylinderInsulationType = s_NA
                RE_Enhanced.CylinderInsulationThickness = s_NA
                RE_Enhanced.CylinderStatPresent = False
                RE_Enhanced._TimerPresent = False
            Else
                ' Hang Cylinder off Main Heating
                RE_Enhanced.WaterHeatingType = "From main heating system"
                ' With solar water heating a larger cylinder is assumed, Medium instead of Normal.
                If (RE_Enhanced.SolarHeatingPresent) Then
                    RE_Enhanced.CylinderSize = "Medium (131-170 litres)"
                Else
                    RE_Enhanced.CylinderSize = "Normal (90-130 litres)"
                End If
                RE_Enhanced.CylinderInsulationType = "Foam"
                RE_Enhanced.CylinderInsulationThickness = "50mm"
                RE_Enhanced.CylinderStatPresent = True
                RE_Enhanced._TimerPresent = True
            End If
        Else
            ' Inside this Else, Not fChangeCylinder is always True, so only fInstallCylinderStat
            ' decides; the timer is turned off for the bath water (combi) case and on otherwise.
            If (Not fChangeCylinder And fInstallCylinderStat) Then
                ' Cylinder Stat Only
                RE_Enhanced.CylinderStatPresent = True
                If (fBathWater) Then RE_Enhanced._TimerPresent = False Else RE_Enhanced._TimerPresent = True
            End If
        End If

        ' Return if Boiler was found
        Return fCorrectBoiler

    End Function

#End Region

    ' Install Condensing Combined Primary Storage Unit
#Region "Install CPSU"

    ''' <summary>
    ''' Same install, lookup and fallback sequence as InstallGasCondensingBoiler, but
    ''' PrimaryHeatingType1 is not set here, so the lookup uses the record's existing primary
    ''' heating type.
    ''' </summary>
    Public Function InstallCondensingCPSU(ByRef RE_Enhanced As SAP2005DataReduced, _
                                          ByVal Energy_Normal As SAP2005Data, _
                                          Optional ByVal fChangeFuelToGas As Boolean = False) As Boolean

        Dim SqlDR As SqlDataReader = Nothing
        Dim fCorrectBoiler As Boolean = False

        Dim sCriteriaPHT As String

        ' Standard Data
        RE_Enhanced.NoOfHeatedRooms = RE_Enhanced.NoOfRooms
        If fChangeFuelToGas Then RE_Enhanced.PrimaryHeatingType2 = "Gas"
        RE_Enhanced.BoilerSelect = "Manufacturers Declared Value"
        RE_Enhanced.BoilerManufacturer = s_NA
        RE_Enhanced.BoilerModel = s_NA
        RE_Enhanced.BoilerVersion = s_NA
        RE_Enhanced.BoilerEfficiency = 90.0#
        RE_Enhanced.PrimaryHeatingType3 = "Combined primary storage unit"
        RE_Enhanced.PrimaryHeatingType4 = "Auto ignition, condensing"
        ' Control is always programmer, room thermostat and TRVs; an existing zone control is not
        ' kept, unlike in the gas condensing install.
        RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
        RE_Enhanced.FlueType = "Room Sealed"
        RE_Enhanced.FanAssistedPresent = True
        RE_Enhanced.PrimaryHeatingEmitterType = "Radiators"
        ' Set only when changing fuel to gas, so a call without fChangeFuelToGas keeps any mains
        ' gas setting already held.
        If fChangeFuelToGas Then RE_Enhanced.MainsGasAvailable = True
        ' Clears the boiler database link, as in the gas condensing install.
        RE_Enhanced.BoilerDatabaseVersion = s_NA
        RE_Enhanced.BoilerDatabaseDate = Nothing
        RE_Enhanced.BoilerCode = 0

        ' Retrieve Primary Heating Group
        sCriteriaPHT = Nothing
        ' Same query shape as the gas condensing lookup; the type and option strings set above
        ' must match a table row.
        sCriteriaPHT &= "PrimaryHeatingType = " & sqlText(RE_Enhanced.PrimaryHeatingType1) & " AND "
        sCriteriaPHT &= "PrimaryHeatingFuel = " & sqlText(RE_Enhanced.PrimaryHeatingType2) & " AND "
        sCriteriaPHT &= "BoilerType = " & sqlText(RE_Enhanced.PrimaryHeatingType3) & " AND "
        sCriteriaPHT &= "BoilerOptions = " & sqlText(RE_Enhanced.PrimaryHeatingType4) & " AND "
        sCriteriaPHT &= "ExcludeRDSAP = 0"
        If sqlOpenConnection() Then
            If sqlOpenDR(SqlDR, "983 RdSAP2005-SAP - Heating Systems", Nothing, sCriteriaPHT, Nothing, 0, 1) Then
                fCorrectBoiler = True
                RE_Enhanced.PrimaryHeatingGroup = CInt(SqlDR.Item("Group"))
                RE_Enhanced.AutoFanAssisted = CBool(SqlDR.Item("AutoFanAssisted"))
                If CBool(SqlDR.Item("WarmAir")) Then RE_Enhanced.NoOfWarmAir = 1 Else RE_Enhanced.NoOfWarmAir = 0
                RE_Enhanced.CondensingBoiler = CBool(SqlDR.Item("Condensing"))
            End If
            sqlCloseDR(SqlDR)
            sqlCloseConnection()
        End If
        ' Group 1 defaults when no row is read, and the function then returns False.
        If Not fCorrectBoiler Then
            RE_Enhanced.PrimaryHeatingGroup = 1
            RE_Enhanced.AutoFanAssisted = False
            RE_Enhanced.NoOfWarmAir = 0
            RE_Enhanced.CondensingBoiler = False
        End If

        ' Hot Water
        RE_Enhanced.WaterHeatingType = "CPSU"
        RE_Enhanced.CylinderSize = s_NA
        RE_Enhanced.CylinderInsulationType = s_NA
        RE_Enhanced.CylinderInsulationThickness = s_NA
        RE_Enhanced.CylinderStatPresent = False
        RE_Enhanced._TimerPresent = True

        ' Return if Boiler was found
        Return fCorrectBoiler

    End Function

#End Region

#End Region
    '==================================================================================================================================================

    '==================================================================================================================================================
    ' WORKSHEET SPECIFICATION
    '==================================================================================================================================================
#Region "WORKSHEET SPECIFICATION"

    ''' <summary>
    ''' Stores both flags in class fields that GetWorksheetDER and GetWorksheetNotional read back.
    ''' No value is assigned to the result, so it returns False.
    ''' </summary>
    Public Function SetWorksheetMode(ByVal fDER As Boolean, ByVal fNotional As Boolean) As Boolean
        fWorksheetDER = fDER
        fWorksheetNotional = fNotional
    End Function

    Public Function GetWorksheetDER() As Boolean
        Return fWorksheetDER
    End Function

    Public Function GetWorksheetNotional() As Boolean
        Return fWorksheetNotional
    End Function

    ''' <summary>
    ''' Same pattern for the improved-worksheet flag; the return value is always False.
    ''' </summary>
    Public Function SetWorksheetImproved(ByVal fImproved As Boolean) As Boolean
        fWorksheetImproved = fImproved
    End Function

    Public Function GetWorksheetImproved() As Boolean
        Return fWorksheetImproved
    End Function

    ''' <summary>
    ''' Stores the fuel price choice for GetUseLatestFuelPrices; the return value is always False.
    ''' </summary>
    Public Function SetUseLatestFuelPrices(ByVal fLatestFuelPrices As Boolean) As Boolean
        fUseLatestFuelPrices = fLatestFuelPrices
    End Function

    Public Function GetUseLatestFuelPrices() As Boolean
        Return fUseLatestFuelPrices
    End Function

#End Region
    '==================================================================================================================================================

    Public Function GetTargetBoilerEfficiency(ByRef Energy As SAP2005Data) As Double

        ' Group is read once and tested before any fuel or type check, so a group 5 record never
        ' reaches the local boiler cases.
        Dim Group As Integer = Energy.PrimaryHeatingGroup

        ' Deal with Micro CHP first
        If (Energy.BoilerSelect = BOILER_SOURCE_DATABASE_COGEN) Then

            ' -1 marks "no target" for micro CHP; community heating also returns -1 further down.
            Return -1

        Else

            ' Target all new systems to the specific code of practice efficiency
            If (Group = 5) Then
                ' Group 5 with gas or LPG gets a fixed 76; with any other fuel the record's own
                ' BoilerEfficiency is returned unchanged.
                If (Energy.PrimaryHeatingFuel = "Gas" Or Energy.PrimaryHeatingFuel = "LPG") Then
                    ' Community with CHP gas boiler so target it to the latest SAP since this 
                    ' requirement of new SAP Table 2 efficiency won't change from year to year
                    Return 76
                Else
                    ' Allow the value to be manually set for non-gas CHP
                    Return Energy.BoilerEfficiency
                End If
            End If

            ' Otherwise default based on preset table
            If (Energy.PrimaryHeatingType = "Local boiler/heat source" And (Energy.PrimaryHeatingFuel = "Gas" Or Energy.PrimaryHeatingFuel = "LPG")) Then
                ' Local Gas & LPG Boilers
                If (Energy.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER) Then
                    ' A cooker selected from the boiler database takes precedence over BoilerType.
                    Return TARGET_BOILER_EFFICIENCY_GAS_RANGE_COOKER
                Else
                    If (Energy.BoilerType = "Gas range cooker boilers") Then
                        Return TARGET_BOILER_EFFICIENCY_GAS_RANGE_COOKER
                    ElseIf (Energy.BoilerType = "Gas fired room htrs") Then
                        Return TARGET_BOILER_EFFICIENCY_GAS_ROOM_HEATER
                    ElseIf (Energy.BoilerType = "Heat pump") Then
                        ' Heat pumps keep their own efficiency; every other local gas or LPG
                        ' boiler type gets 86.
                        Return Energy.BoilerEfficiency
                    Else
                        Return 86
                    End If
                End If
            ElseIf (Energy.PrimaryHeatingType = "Local boiler/heat source" And (Energy.PrimaryHeatingFuel = "Oil")) Then
                ' Local Oil Boilers
                If (Energy.BoilerType = "Oil room htrs") Then
                    ' Oil cases are tested in order: room heater, cooker by database source,
                    ' cooker by type, then the date check, which gives 86 to everything left once
                    ' today is past OIL_BOILER_INCREASED_EFFICIENCY_DATE, before any region is
                    ' considered.
                    Return TARGET_BOILER_EFFICIENCY_OIL_ROOM_HEATER
                ElseIf (Energy.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER) Then
                    ' Oil cooker - fake customer efficiency
                    Return TARGET_BOILER_EFFICIENCY_OIL_RANGE_COOKER
                ElseIf (Energy.BoilerType = "Oil range cooker boilers") Then
                    ' RdSAP Enhanced default to an oil cooker boiler over 20 years old
                    Return TARGET_BOILER_EFFICIENCY_OIL_RANGE_COOKER
                ElseIf (Today() > DateValue(OIL_BOILER_INCREASED_EFFICIENCY_DATE)) Then
                    ' SAP2005 Oct07
                    Return 86
                ElseIf (Energy.BRegsRegion = "Northern Ireland") Then
                    ' SAP2005 Mar07 - NI boilers
                    Return TARGET_BOILER_EFFICIENCY_OIL_NI
                ElseIf (Energy.BRegsRegion = "England and Wales") Then
                    ' Combi is detected by "combi" within BoilerOptions, for example "Condensing
                    ' combi".
                    If (Energy.BoilerType = "Oil boilers" And Contains(Energy.BoilerOptions, "combi")) Then
                        Return TARGET_BOILER_EFFICIENCY_OIL_COMBI
                    ElseIf (Energy.BoilerType = "Oil boilers" And Not Contains(Energy.BoilerOptions, "combi")) Then
                        Return TARGET_BOILER_EFFICIENCY_OIL_REGULAR
                    ElseIf (Energy.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And Energy.BoilerMainType = "Combi") Then
                        ' Database gas source: 82 for a combi, 85 otherwise; any other England and
                        ' Wales case also gets 85.
                        Return 82
                    ElseIf (Energy.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And Energy.BoilerMainType <> "Combi") Then
                        Return 85
                    Else
                        Return 85
                    End If
                End If
            ElseIf (Energy.PrimaryHeatingType = "Local boiler/heat source" And IsSolidFuel(Energy.PrimaryHeatingFuel)) Then
                ' Local Solid Fuel Boilers
                If (Energy.BoilerOptions = "Wood chip/pellet boiler") Then
                    ' BoilerOptions is matched first; for example, "Auto feed, heated space"
                    ' returns 70 before the database main type is looked at.
                    Return 65
                ElseIf (Energy.BoilerOptions = "Manual feed, heated space") Then
                    Return 65
                ElseIf (Energy.BoilerOptions = "Auto feed, heated space") Then
                    Return 70
                ElseIf (Energy.BoilerOptions = "Open fire, back boiler to rads, trapezium grate") Then
                    Return 63
                ElseIf (Energy.BoilerOptions = "Open fire, back boiler to rads, rectangular grate") Then
                    Return 65
                ElseIf (Energy.BoilerOptions = "Closed fire, back boiler to rads") Then
                    Return 67
                ElseIf (IsBoilerEfficiencySourceDatabase(Energy.BoilerSelect)) Then
                    ' Only reached when the options match none of the strings above and the source
                    ' is a database; it maps the database main type to the same values as the
                    ' matching options.
                    If (Energy.BoilerMainType = "Manual feed boiler in heated space") Then
                        Return 65
                    ElseIf (Energy.BoilerMainType = "Auto feed boiler in heated space") Then
                        Return 70
                    ElseIf (Energy.BoilerMainType = "Open fire with back boiler to rads (trapezium grate)") Then
                        Return 63
                    ElseIf (Energy.BoilerMainType = "Open fire with back boiler to rads (rectangular grate)") Then
                        Return 65
                    ElseIf (Energy.BoilerMainType = "Closed room heater with boiler") Then
                        Return 67
                    End If
                Else
                    ' A non-database source with unmatched options gets 65.
                    Return 65
                End If
            ElseIf (Energy.PrimaryHeatingType = "Local boiler/heat source" And Contains(Energy.BoilerType, "warm air")) Then
                ' Any local heat source whose BoilerType contains "warm air" gets the warm air
                ' target, whatever the fuel, as long as no earlier fuel branch matched.
                Return TARGET_BOILER_EFFICIENCY_WARM_AIR
            ElseIf (IsCommunity(Energy.PrimaryHeatingType)) Then
                ' Community heating has no target here, signalled by -1.
                Return -1
            Else
                ' Anything else, for example a non-local system that is not community, keeps the
                ' record's own BoilerEfficiency.
                Return Energy.BoilerEfficiency
            End If

        End If

    End Function

End Class
