' Maps the survey's reduced heating descriptions to numeric heating, control and fuel codes, then
' recalculates and stores energy results. GetSecondaryFuelType and GetWaterFuelType turn
' heating-type text into fuel names, and InsertHeatingCodes uses those names and database lookup
' tables to fill the code fields of a SAP2005DataReduced record in place. InsertHeatingCodes_All
' applies that to every row of one reduced table and writes each row back.
' CalculateRDSAP2005_PropertyCode does it for one property, runs the calculation stages, and then
' inserts or updates eight result tables. Option Compare Text makes every = comparison here
' case-insensitive, so "Combi Boiler" matches "Combi boiler".
Option Compare Text

Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Returns the fuel name for the secondary heater. An electric secondary heater follows the
    ''' primary tariff, but off-peak tariffs are swapped for their on-peak counterparts: a primary
    ''' of "Electricity (7-hour off-peak)" gives "Electricity (7-hour on-peak)". Any other primary
    ''' fuel, such as gas, gives standard tariff. Wood pellets get a secondary-specific name, and
    ''' any other heating type is returned unchanged as its own fuel name.
    ''' </summary>
    Public Function GetSecondaryFuelType(ByVal strPrimaryFuelType As String, ByVal strSecondaryHeatingType As String) As String
        ' Every branch below assigns strFuel, so this initial value is never returned.
        Dim strFuel As String = vbNullString

        If strSecondaryHeatingType = "Electricity" Then
            If strPrimaryFuelType = "Electricity (standard tariff)" Then
                strFuel = "Electricity (standard tariff)"
            ElseIf strPrimaryFuelType = "Electricity (24 hour heating tariff)" Then
                strFuel = "Electricity (24 hour heating tariff)"
            ElseIf strPrimaryFuelType = "Electricity (7-hour off-peak)" Then
                strFuel = "Electricity (7-hour on-peak)"
            ElseIf strPrimaryFuelType = "Electricity (10-hour off-peak)" Then
                strFuel = "Electricity (10-hour on-peak)"
            Else
                strFuel = "Electricity (standard tariff)"
            End If
        ElseIf strSecondaryHeatingType = "Wood pellets" Then
            strFuel = "Wood pellets (secondary heating)"
        Else
            strFuel = strSecondaryHeatingType
        End If

        GetSecondaryFuelType = strFuel
    End Function
    ''' <summary>
    ''' Returns the fuel name for hot water from the hot-water heating type. The branches are tested
    ''' in order, so a type accepted by IsDHWonly never reaches the later tests. A type that matches
    ''' no branch returns vbNullString.
    ''' </summary>
    Public Function GetWaterFuelType(ByVal strPrimaryFuelType As String, ByVal strDHWonlyFuel As String, ByVal strSecondaryFuelType As String, ByVal strHotWaterHeatingType As String) As String
        Dim strFuel As String = vbNullString

        If IsDHWonly(strHotWaterHeatingType) = True Then
            ' If the hot water is from a Direuct Heating Water Only system the use the system fuel.
            strFuel = strDHWonlyFuel
        ElseIf strHotWaterHeatingType = "From main heating system" Then
            ' If the hot water is from the main heating system then use the main system fuel type.
            strFuel = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From secondary heating system" Then
            ' If the hot water is from the secondary heating system then use the secondary fuel type.
            strFuel = strSecondaryFuelType
        ElseIf strHotWaterHeatingType = "Micro-Cogeneration" Then
            ' If hot water is from a Micro-Cogeneration system as the main heating fuel
            strFuel = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Combi boiler" Then
            ' If the the hot water is from a gas or oil combi then the.min fuel type is used.
            strFuel = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Storage combi boiler" Then
            ' A storage combi uses the main fuel, the same as a plain combi.
            strFuel = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "CPSU" Or strHotWaterHeatingType = "Electric CPSU" _
            Or strHotWaterHeatingType = "Thermal store" Then
            ' If the hot water is from a boiler or CPSU assume the main heating fuel.
            strFuel = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Elec standard immersion" Then
            ' Immersion heaters fix the fuel from the heater's own tariff, whatever the primary
            ' fuel is. Single and dual immersions on the same tariff share one fuel.
            strFuel = "Electricity (standard tariff)"
        ElseIf strHotWaterHeatingType = "Elec immersion (24-hour)" Then
            strFuel = "Electricity (24 hour heating tariff)"
        ElseIf strHotWaterHeatingType = "Elec single immersion (7-hour off-peak)" Then
            strFuel = "Electricity (7-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Elec dual immersion (7-hour off-peak)" Then
            strFuel = "Electricity (7-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Elec single immersion (10-hour off-peak)" Then
            strFuel = "Electricity (10-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Elec dual immersion (10-hour off-peak)" Then
            strFuel = "Electricity (10-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Community htg/CHP" Then
            ' For Community Heating based hot water assume the main heating fuel.
            strFuel = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Elec single point" Then
            ' This follows the on-peak rule of GetSecondaryFuelType, with one difference: a
            ' primary on "Electricity (24 hour heating tariff)" gives standard tariff here, where
            ' the secondary function keeps the 24-hour tariff.
            If strPrimaryFuelType = "Electricity (7-hour off-peak)" Then
                strFuel = "Electricity (7-hour on-peak)"
            ElseIf strPrimaryFuelType = "Electricity (10-hour off-peak)" Then
                strFuel = "Electricity (10-hour on-peak)"
            Else
                strFuel = "Electricity (standard tariff)"
            End If
        ElseIf strHotWaterHeatingType = "Elec multi point" Then
            If strPrimaryFuelType = "Electricity (7-hour off-peak)" Then
                strFuel = "Electricity (7-hour on-peak)"
            ElseIf strPrimaryFuelType = "Electricity (10-hour off-peak)" Then
                strFuel = "Electricity (10-hour on-peak)"
            Else
                strFuel = "Electricity (standard tariff)"
            End If
        ElseIf IsGasInstantaneous(strHotWaterHeatingType) = True Then
            ' Gas based instantaneous hot water assume gas fuel.
            strFuel = "Gas"
        ElseIf strHotWaterHeatingType = "Gas back boiler" Then
            strFuel = "Gas"
        ElseIf Contains(strHotWaterHeatingType, "Heat exchanger") = True Then
            strFuel = "Gas"
        ElseIf strHotWaterHeatingType = "Gas boiler/circulator" Then
            strFuel = "Gas"
        ElseIf strHotWaterHeatingType = "Oil boiler/circulator" Then
            strFuel = "Oil"
        ElseIf strHotWaterHeatingType = "Solid fuel boiler/circulator" Then
            strFuel = "Smokeless fuel"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker - gas") = True Then
            strFuel = "Gas"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker - oil") = True Then
            strFuel = "Oil"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker - solid fuel") = True Then
            ' This is spelled "Smokeless Fuel", unlike "Smokeless fuel" above. The two compare
            ' equal within this file only because of Option Compare Text.
            strFuel = "Smokeless Fuel"
        End If

        GetWaterFuelType = strFuel
    End Function
    ''' <summary>
    ''' Fills every heating, control and fuel code field on the record passed in. Each sqlFindField
    ''' lookup needs an open connection, so callers open one first. A lookup that finds nothing
    ''' stores 0. varField is reused for every lookup and is read only after a successful find.
    ''' </summary>
    Public Sub InsertHeatingCodes(ByRef Reduced As SAP2005DataReduced)
        Dim varField As Object = Nothing
        Dim strValue1 As String
        Dim strSource1 As String
        Dim strSelfArray() As String
        Dim strFieldName As String
        Dim strPrimaryFuel As String
        Dim strSecondaryFuel As String
        Dim strWaterFuel As String
        Dim strWaterHeatingType As String

        'PRIMARY HEATING SYSTEM AND PRIMARY HEATING FUEL
        If Reduced.PrimaryHeatingType1 = "None" Then
            ' The value 699 marks "no primary heating". The fuel code below uses it too, and the
            ' controls code uses 2699.
            Reduced.HeatingCodePrimary = 699
        ElseIf IsBoilerEfficiencySourceDatabase(Reduced.BoilerSelect) = True Then
            ' The test order matters: "None" wins first, then a boiler efficiency taken from the
            ' database gives 0 even for community types, and only then are community schemes
            ' checked.
            Reduced.HeatingCodePrimary = 0
        ElseIf IsCommunity(Reduced.PrimaryHeatingType1) = True Then

            ' Community schemes take fixed codes. Any community type not named here falls back to
            ' 301, the same code as boilers.
            If Reduced.PrimaryHeatingType1 = "Community scheme - boilers" Then
                Reduced.HeatingCodePrimary = 301
            ElseIf Reduced.PrimaryHeatingType1 = "Community scheme - CHP" Then
                Reduced.HeatingCodePrimary = 302
            ElseIf Reduced.PrimaryHeatingType1 = "Community scheme - heat pump" Then
                Reduced.HeatingCodePrimary = 304
            Else
                Reduced.HeatingCodePrimary = 301
            End If
        Else
            strSource1 = "983 RdSAP2005-SAP - Heating Systems"
            strFieldName = "HeatingCode"
            ' Builds a nine-part WHERE clause from the four primary heating fields, each quoted by
            ' sqlText. Rows flagged ExcludeRDSAP are left out.
            strSelfArray = New [String](8) {"PrimaryHeatingType = ", sqlText(Reduced.PrimaryHeatingType1), _
             " AND PrimaryHeatingFuel = ", sqlText(Reduced.PrimaryHeatingType2), _
             " AND BoilerType = ", sqlText(Reduced.PrimaryHeatingType3), _
             " AND BoilerOptions = ", sqlText(Reduced.PrimaryHeatingType4), _
             " AND ExcludeRDSAP = 0"}
            strValue1 = String.Concat(strSelfArray)
            If sqlFindField(strSource1, strFieldName, varField, strValue1, Nothing) Then
                Reduced.HeatingCodePrimary = varField
            Else
                Reduced.HeatingCodePrimary = 0
            End If
        End If

        ' The fuel name derived from PrimaryHeatingType2 is the key for the Fuel Prices lookup.
        strPrimaryFuel = GetPrimaryFuelType(Reduced.PrimaryHeatingType2)

        strSource1 = "983 RdSAP2005-SAP - Fuel Prices"
        strFieldName = "FuelCode"
        strValue1 = "FuelType = " & sqlText(strPrimaryFuel)
        ' The clause is built before this test, but ElseIf means sqlFindField runs only when
        ' primary heating is not "None".
        If Reduced.PrimaryHeatingType1 = "None" Then
            Reduced.FuelCodePrimary = 699
        ElseIf sqlFindField(strSource1, strFieldName, varField, strValue1, Nothing) Then
            Reduced.FuelCodePrimary = varField
        Else
            Reduced.FuelCodePrimary = 0
        End If

        'PRIMARY HEATING CONTROLS
        If Reduced.PrimaryHeatingType1 = "None" Then
            Reduced.HeatingCodeControls = 2699
        Else
            strSource1 = "983 RdSAP2005-SAP - Heating System Controls"
            strFieldName = "HeatingCode"
            ' Controls are matched on the numeric heating group, converted with CStr, together
            ' with the quoted control type. Five parts are joined.
            strSelfArray = New [String](4) {"[Group] = ", _
             CStr(Reduced.PrimaryHeatingGroup), " AND ControlType = ", _
             sqlText(Reduced.PrimaryHeatingControlType), " AND ExcludeRdSAP = 0"}
            strValue1 = String.Concat(strSelfArray)
            If sqlFindField(strSource1, strFieldName, varField, strValue1, Nothing) Then
                Reduced.HeatingCodeControls = varField
            Else
                Reduced.HeatingCodeControls = 0
            End If
        End If

        'SECONDARY HEATING FUEL
        strPrimaryFuel = GetPrimaryFuelType(Reduced.PrimaryHeatingType2)
        ' The primary fuel is recomputed here and is needed because the secondary electric tariff
        ' depends on it.
        strSecondaryFuel = GetSecondaryFuelType(strPrimaryFuel, Reduced.SecondaryHeatingType1)

        strSource1 = "983 RdSAP2005-SAP - Fuel Prices"
        strFieldName = "FuelCode"
        strValue1 = "FuelType = " & sqlText(strSecondaryFuel)
        If sqlFindField(strSource1, strFieldName, varField, strValue1, Nothing) Then
            Reduced.FuelCodeSecondary = varField
        Else
            Reduced.FuelCodeSecondary = 0
        End If

        'SECONDARY HEATING SYSTEM
        strSource1 = "983 RdSAP2005-SAP - Secondary Heating"
        strFieldName = "HeatingCode"
        ' The secondary heating code is matched on both secondary type fields together.
        strValue1 = "HeatingType1 = " & sqlText(Reduced.SecondaryHeatingType1) & " AND HeatingType2 = " & sqlText(Reduced.SecondaryHeatingType2)
        If sqlFindField(strSource1, strFieldName, varField, strValue1, Nothing) Then
            Reduced.HeatingCodeSecondary = varField
        Else
            Reduced.HeatingCodeSecondary = 0
        End If

        'WATER HEATING CODE
        strWaterHeatingType = Reduced.WaterHeatingType

        ' Every source that heats water through the main system shares code 901. Thanks to Option
        ' Compare Text, the capitalised spellings here still match the lower-case names used in
        ' GetWaterFuelType.
        If strWaterHeatingType = "From main heating system" _
            Or strWaterHeatingType = "Community htg/CHP" _
            Or strWaterHeatingType = "Combi Boiler" _
            Or strWaterHeatingType = "Storage Combi Boiler" _
            Or strWaterHeatingType = "CPSU" _
            Or strWaterHeatingType = "Electric CPSU" Then
            ' HeatingCodeWater is given string values, unlike the other code fields, which take
            ' numbers or lookup results.
            Reduced.HeatingCodeWater = "901"
        ElseIf strWaterHeatingType = "From secondary heating system" Then
            Reduced.HeatingCodeWater = "902"
        ElseIf IsElectricImmersion(strWaterHeatingType) = True Then
            Reduced.HeatingCodeWater = "903"
        ElseIf strWaterHeatingType = "Gas Back Boiler" Then
            Reduced.HeatingCodeWater = "904"
        ElseIf strWaterHeatingType = "Heat exchanger (pre-1998)" Then
            Reduced.HeatingCodeWater = "905"
        ElseIf strWaterHeatingType = "Heat exchanger (post-1998)" Then
            Reduced.HeatingCodeWater = "906"
        ElseIf strWaterHeatingType = "Gas single point" Then
            Reduced.HeatingCodeWater = "907"
        ElseIf strWaterHeatingType = "Gas multi point" Then
            Reduced.HeatingCodeWater = "908"
        ElseIf IsElectricInstantaneous(strWaterHeatingType) = True Then
            Reduced.HeatingCodeWater = "909"
        ElseIf strWaterHeatingType = "None" Then
            ' No water heating stores LineEOF rather than a numeric code.
            Reduced.HeatingCodeWater = LineEOF
        Else
            ' Any unrecognised water heating type gets "0".
            Reduced.HeatingCodeWater = "0"
        End If

        'WATER HEATING FUEL
        If strWaterHeatingType = "None" Then
            ' No water heating stores the literal text "None" with fuel code 0, which differs from
            ' the empty-type case below.
            Reduced.WaterHeatingFuel = "None"
            Reduced.FuelCodeWater = 0

        ElseIf strWaterHeatingType <> vbNullString Then
            strPrimaryFuel = GetPrimaryFuelType(Reduced.PrimaryHeatingType2)
            strSecondaryFuel = GetSecondaryFuelType(strPrimaryFuel, Reduced.SecondaryHeatingType1)
            ' s_NA is passed as the DHW-only fuel, so a type accepted by IsDHWonly looks up s_NA
            ' in Fuel Prices.
            strWaterFuel = GetWaterFuelType(strPrimaryFuel, s_NA, strSecondaryFuel, strWaterHeatingType)

            strSource1 = "983 RdSAP2005-SAP - Fuel Prices"
            strFieldName = "FuelCode"
            strValue1 = "FuelType = " & sqlText(strWaterFuel)
            If sqlFindField(strSource1, strFieldName, varField, strValue1, Nothing) Then
                ' The fuel name is stored only when its code is found. WaterHeatingFuel is
                ' therefore either a name with its code, or empty with 0.
                Reduced.WaterHeatingFuel = strWaterFuel
                Reduced.FuelCodeWater = varField
            Else
                Reduced.WaterHeatingFuel = vbNullString
                Reduced.FuelCodeWater = 0
            End If
        Else
            ' An empty water heating type gives an empty fuel name and code 0.
            Reduced.WaterHeatingFuel = vbNullString
            Reduced.FuelCodeWater = 0
        End If
    End Sub
    ''' <summary>
    ''' Recomputes heating codes for every row of either the improvements or the base reduced table
    ''' and writes each row back. The work proceeds only if both connections open. The return value
    ''' reports only whether the connections opened, not whether each update succeeded.
    ''' </summary>
    Public Function InsertHeatingCodes_All(ByVal fUpdateImprovements As Boolean) As Boolean
        Dim rsData As SqlDataReader = Nothing
        Dim lngCount As Long
        Dim strUpdate As String
        Dim strValue As String
        Dim fSuccess As Boolean
        Dim fSuccessTest As Boolean
        Dim strSource As String
        Dim Reduced As New SAP2005DataReduced
        Dim strMessage As String

        ' Starting at True makes the loop body run once before any Read.
        fSuccessTest = True
        lngCount = 0
        ' FormatReducedEnergyFields appends numbers with &; as in CalculateRDSAP2005_PropertyCode,
        ' the invariant number format keeps 2.5 from becoming 2,5 and breaking the UPDATE.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The current culture can be read-only, so a writable clone is changed instead. Only its
        ' NumberFormat is replaced, which leaves date formats as they were.
        Dim objCulture As System.Globalization.CultureInfo = CType(savedCulture.Clone(), System.Globalization.CultureInfo)
        objCulture.NumberFormat = System.Globalization.CultureInfo.InvariantCulture.NumberFormat
        System.Threading.Thread.CurrentThread.CurrentCulture = objCulture
        Try

        fSuccess = sqlOpenConnection()
        If fSuccess Then fSuccess = sqlOpenConnection2()

        If fSuccess Then
            If fUpdateImprovements Then
                strSource = "Surveys - Energy Survey - Improvements Reduced"
            Else
                strSource = "Surveys - Energy Survey - Data Reduced"
            End If

            If sqlOpenDR(rsData, strSource, Nothing, Nothing, Nothing, 0, 2) Then

                ' The first pass uses the row the reader is already on, so this relies on
                ' sqlOpenDR leaving the reader positioned on a row. rsData.Read at the end of the
                ' body then moves to the next row, and its False result ends the loop.
                While fSuccessTest

                    lngCount = lngCount + 1
                    Call ReadReducedEnergyData(rsData, Reduced)
                    Call InsertHeatingCodes(Reduced)
                    ' Each row is written back under its own PropertyCode, taken from the reader.
                    strUpdate = "PropertyCode = " & rsData.Item("PropertyCode")
                    strValue = FormatReducedEnergyFields(Reduced)
                    ' The result of sqlUpdate is not checked, so lngCount counts rows processed
                    ' rather than rows changed.
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)

                    fSuccessTest = rsData.Read

                End While

                Call sqlCloseDR(rsData)
            End If
        End If
        Call sqlCloseConnection2()
        Call sqlCloseConnection()
        Finally
            ' The saved culture is restored even if an exception leaves the block.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try

        ' The count message is shown only for the improvements run.
        If fSuccess And fUpdateImprovements Then
            strMessage = lngCount & " Energy Assessments have been Updated."
            Call InfoMessage(strMessage)
        End If

        InsertHeatingCodes_All = fSuccess
    End Function
    ''' <summary>
    ''' Recalculates one property end to end. It reads its reduced row, fills the heating codes, and
    ''' runs the calculation, improvement-measure and element-band stages, each only if the previous
    ''' one succeeded. It then writes the results to eight tables. Returns False when the read or
    ''' any stage fails; the table writes are not checked.
    ''' </summary>
    Public Function CalculateRDSAP2005_PropertyCode(ByVal lngPropertyCode As Long) As Boolean
        Dim rsData As SqlDataReader = Nothing
        Dim Reduced As New SAP2005DataReduced
        Dim Energy As New SAP2005Data
        Dim Calculation As New PhaseOutputs
        Dim ReducedImprovements As New SAP2005DataReduced
        Dim EnergyImprovements As New SAP2005Data
        Dim CalculationImprovements As New PhaseOutputs
        Dim Improvements As New SAP2005Improvements
        Dim Elements As New SAP2005Elements
        Dim Estimate As New SAP2005Estimates
        Dim strSource As String
        Dim strFind As String
        Dim fSuccess As Boolean
        ' The lookups and the Format* lists below append numbers with &, which follows the current
        ' culture; the invariant number format keeps 45.2 from becoming 45,2 and breaking the SQL.
        ' Dates keep the caller's culture, day first as sqlTime's style 103 reads them.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim objCulture As System.Globalization.CultureInfo = CType(savedCulture.Clone(), System.Globalization.CultureInfo)
        objCulture.NumberFormat = System.Globalization.CultureInfo.InvariantCulture.NumberFormat
        System.Threading.Thread.CurrentThread.CurrentCulture = objCulture
        Try


        strSource = "Surveys - Energy Survey - Data Reduced"
        strFind = "PropertyCode = " & lngPropertyCode

        Call sqlOpenConnection()
        ' On failure nothing below runs except the final sqlCloseConnection.
        fSuccess = sqlOpenDR(rsData, strSource, Nothing, strFind, Nothing, 0, 1)
        If fSuccess Then

            ' Only the first matching row is read.
            Call ReadReducedEnergyData(rsData, Reduced)
            Call sqlCloseDR(rsData)

            ' The heating codes are filled before the calculation so Reduced carries them into
            ' CalculateRDSAP2005 and into the Data Reduced update. The connection is then closed
            ' during the calculation stages and reopened before the writes.
            Call InsertHeatingCodes(Reduced)
            Call sqlCloseConnection()

            fSuccess = CalculateRDSAP2005(Reduced, Energy, Calculation, False, 0, Nothing)

            If fSuccess Then fSuccess = CreateImprovementMeasures(Reduced, ReducedImprovements, EnergyImprovements, CalculationImprovements, Improvements, Estimate)

            If fSuccess Then fSuccess = CreateElementBands(Reduced, Energy, Calculation, Elements)

            If fSuccess Then
                ' All nine objects get the key after the stages finish, so every Format* call
                ' below writes the right PropertyCode.
                Reduced.PropertyCode = lngPropertyCode
                Energy.PropertyCode = lngPropertyCode
                Calculation.PropertyCode = lngPropertyCode

                ReducedImprovements.PropertyCode = lngPropertyCode
                EnergyImprovements.PropertyCode = lngPropertyCode
                CalculationImprovements.PropertyCode = lngPropertyCode

                Improvements.PropertyCode = lngPropertyCode
                Elements.PropertyCode = lngPropertyCode
                Estimate.PropertyCode = lngPropertyCode

                Call sqlOpenConnection()

                Dim strValue As String
                Dim strUpdate As String
                Dim strPinned As String

                ' This one clause serves both as the existence test and as the WHERE clause of
                ' every update.
                strUpdate = "PropertyCode = " & lngPropertyCode


                strSource = "Surveys - Energy Survey - Data Reduced"
                strValue = FormatReducedEnergyFields(Reduced)
                ' Data Reduced is always updated and never appended, because its row was read
                ' above.
                Call sqlUpdate(strSource, strValue, strUpdate, Nothing)


                strSource = "Surveys - Energy Survey - Calculations"
                ' Each table after this is written the same way: a new row is appended from field
                ' names and values if none exists for the property, otherwise the existing row is
                ' updated.
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatCalculationFieldNames()
                    strPinned = FormatCalculationFieldValues(Calculation)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatCalculationFields(Calculation)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

                strSource = "Surveys - Energy Survey - Improvement Measures"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatImprovementFieldNames()
                    strPinned = FormatImprovementFieldValues(Improvements)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatImprovementFields(Improvements)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

                strSource = "Surveys - Energy Survey - Elements"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatElementFieldNames()
                    strPinned = FormatElementFieldValues(Elements)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatElementFields(Elements)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

                strSource = "Surveys - Energy Survey - Estimates"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatEstimateFieldNames()
                    strPinned = FormatEstimateFieldValues(Estimate)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatEstimateFields(Estimate)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If


                strSource = "Surveys - Energy Survey - Data"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatEnergyFieldNames()
                    strPinned = FormatEnergyFieldValues(Energy)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatEnergyFields(Energy)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

                ' Here the improvement-side objects go to their own tables. ReducedImprovements
                ' goes to Improvements Reduced, CalculationImprovements to Calculations Reduced,
                ' and EnergyImprovements to Improvements.
                strSource = "Surveys - Energy Survey - Improvements Reduced"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatReducedEnergyFieldNames()
                    strPinned = FormatReducedEnergyFieldValues(ReducedImprovements)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatReducedEnergyFields(ReducedImprovements)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

                strSource = "Surveys - Energy Survey - Calculations Reduced"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatCalculationFieldNames()
                    strPinned = FormatCalculationFieldValues(CalculationImprovements)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatCalculationFields(CalculationImprovements)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

                strSource = "Surveys - Energy Survey - Improvements"
                If Not sqlHasRecords(strSource, strUpdate) Then
                    strValue = FormatEnergyFieldNames()
                    strPinned = FormatEnergyFieldValues(EnergyImprovements)
                    Call sqlAppend(strSource, strValue, strPinned)
                Else
                    strValue = FormatEnergyFields(EnergyImprovements)
                    Call sqlUpdate(strSource, strValue, strUpdate, Nothing)
                End If

            End If

        End If
        ' This runs whether or not the read and the stages succeeded.
        Call sqlCloseConnection()
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try

        ' The write calls above do not affect this result.
        CalculateRDSAP2005_PropertyCode = fSuccess
    End Function
End Class
