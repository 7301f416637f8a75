' Turns surveyed heating and hot-water descriptions into fuel types and numeric heating, control
' and fuel codes, reading them from the "983 RdSAP2005" lookup tables and storing them on a
' SAP2005DataReduced record. GetSecondaryFuelType and GetWaterFuelType produce the fuel names that
' InsertHeatingCodes then looks up. InsertHeatingCodes_All runs that step over a whole
' reduced-data table, and CalculateRDSAP2005_PropertyCode uses it for one property before the
' energy, improvement and element calculations, then upserts every result table. The
' dwelling-geometry and wall-thickness helpers convert external survey measurements for RdSAP.
' Option Compare Text makes every = and Select Case string test here case-insensitive.
Option Compare Text

Imports System.Math
Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface



    ''' <summary>
    ''' Derives the secondary heating fuel from the secondary heating type and, for electric
    ''' secondaries, from the primary tariff. An off-peak primary tariff moves secondary electric
    ''' heating onto the matching on-peak rate: primary "Electricity (7-hour off-peak)" gives
    ''' "Electricity (7-hour on-peak)". Standard and 24-hour tariffs carry over unchanged, and any
    ''' non-electric primary gives the standard tariff. Wood pellets map to their own
    ''' secondary-heating fuel row. Every other type, including Nothing, is returned unchanged, so
    ''' it must already be a FuelType name in the fuel prices table.
    ''' </summary>
    Public Function GetSecondaryFuelType(strPrimaryFuelType As String, strSecondaryHeatingType As String) As String
        Dim strSecondaryFuelType As String = Nothing

        If strSecondaryHeatingType = "Electricity" Then
            If strPrimaryFuelType = "Electricity (standard tariff)" Then
                strSecondaryFuelType = "Electricity (standard tariff)"
            ElseIf strPrimaryFuelType = "Electricity (24 hour heating tariff)" Then
                strSecondaryFuelType = "Electricity (24 hour heating tariff)"
            ElseIf strPrimaryFuelType = "Electricity (7-hour off-peak)" Then
                strSecondaryFuelType = "Electricity (7-hour on-peak)"
            ElseIf strPrimaryFuelType = "Electricity (10-hour off-peak)" Then
                strSecondaryFuelType = "Electricity (10-hour on-peak)"
            Else
                strSecondaryFuelType = "Electricity (standard tariff)"
            End If
        ElseIf strSecondaryHeatingType = "Wood pellets" Then
            strSecondaryFuelType = "Wood pellets (secondary heating)"
        Else
            strSecondaryFuelType = strSecondaryHeatingType
        End If

        Return strSecondaryFuelType

    End Function

    ''' <summary>
    ''' Picks the hot-water fuel for a hot-water heating type; if no branch matches, the result
    ''' stays Nothing. The branches are tested in order, so the IsDHWonly check wins over every
    ''' named type that follows it. Types fed by a boiler, CPSU, thermal store, community scheme or
    ''' micro-cogeneration reuse the primary fuel, and immersion types fix the tariff from their own
    ''' name.
    ''' </summary>
    Public Function GetWaterFuelType(strPrimaryFuelType As String, strDHWonlyFuel As String, strSecondaryFuelType As String, strHotWaterHeatingType As String) As String
        Dim strWaterFuelType As String = Nothing
        ' Assigns the fuel type for heating water depending on hot water heating type

        If IsDHWonly(strHotWaterHeatingType) Then
            strWaterFuelType = strDHWonlyFuel
        ElseIf strHotWaterHeatingType = "From main heating system" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "From secondary heating system" Then
            strWaterFuelType = strSecondaryFuelType
        ElseIf strHotWaterHeatingType = "Micro-Cogeneration" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Combi boiler" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Storage combi boiler" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "CPSU" Or _
                strHotWaterHeatingType = "Electric CPSU" Or _
                strHotWaterHeatingType = "Thermal store" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Elec standard immersion" Then
            strWaterFuelType = "Electricity (standard tariff)"
        ElseIf strHotWaterHeatingType = "Elec immersion (24-hour)" Then
            strWaterFuelType = "Electricity (24 hour heating tariff)"
        ElseIf strHotWaterHeatingType = "Elec single immersion (7-hour off-peak)" Then
            strWaterFuelType = "Electricity (7-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Elec dual immersion (7-hour off-peak)" Then
            strWaterFuelType = "Electricity (7-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Elec single immersion (10-hour off-peak)" Then
            strWaterFuelType = "Electricity (10-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Elec dual immersion (10-hour off-peak)" Then
            strWaterFuelType = "Electricity (10-hour off-peak)"
        ElseIf strHotWaterHeatingType = "Community htg/CHP" Then
            strWaterFuelType = strPrimaryFuelType
        ElseIf strHotWaterHeatingType = "Elec single point" Then
            If strPrimaryFuelType = "Electricity (7-hour off-peak)" Then
                strWaterFuelType = "Electricity (7-hour on-peak)"
            ElseIf strPrimaryFuelType = "Electricity (10-hour off-peak)" Then
                strWaterFuelType = "Electricity (10-hour on-peak)"
            Else
                strWaterFuelType = "Electricity (standard tariff)"
            End If
        ElseIf strHotWaterHeatingType = "Elec multi point" Then
            If strPrimaryFuelType = "Electricity (7-hour off-peak)" Then
                strWaterFuelType = "Electricity (7-hour on-peak)"
            ElseIf strPrimaryFuelType = "Electricity (10-hour off-peak)" Then
                strWaterFuelType = "Electricity (10-hour on-peak)"
            Else
                strWaterFuelType = "Electricity (standard tariff)"
            End If
        ElseIf IsGasInstantaneous(strHotWaterHeatingType) Then
            strWaterFuelType = "Gas"
        ElseIf strHotWaterHeatingType = "Gas back boiler" Then
            strWaterFuelType = "Gas"
        ElseIf Contains(strHotWaterHeatingType, "Heat exchanger") Then
            strWaterFuelType = "Gas"
        ElseIf strHotWaterHeatingType = "Gas boiler/circulator" Then
            strWaterFuelType = "Gas"
        ElseIf strHotWaterHeatingType = "Oil boiler/circulator" Then
            strWaterFuelType = "Oil"
        ElseIf strHotWaterHeatingType = "Solid fuel boiler/circulator" Then
            strWaterFuelType = "Smokeless fuel"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker - gas") Then
            strWaterFuelType = "Gas"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker - oil") Then
            strWaterFuelType = "Oil"
        ElseIf Contains(strHotWaterHeatingType, "Range cooker - solid fuel") Then
            strWaterFuelType = "Smokeless Fuel"
        End If

        Return strWaterFuelType

    End Function

    ''' <summary>
    ''' Fills the heating, control, secondary, water and fuel code fields of Reduced in place. Any
    ''' lookup that finds no row stores 0. For dwellings with no primary heating it stores the 699
    ''' and 2699 codes, and these skip the table lookups. strDB_Item is reused by every lookup, but
    ''' it is read only after sqlFindField returns True.
    ''' </summary>
    Public Sub InsertHeatingCodes(ByRef Reduced As SAP2005DataReduced)

        Dim strDB_Item As Object = Nothing
        Dim strSearchCriteria As String
        Dim strPrimaryFuelType As String
        Dim strSecondaryFuelType As String
        Dim strWaterFuelType As String
        Dim strLookUpTable As String
        Dim strFieldName As String
        Dim aryFields() As String
        Dim strHotWaterType As String

        ' Copies the heating system indicies to Reduced

        ' Get Heating Code

        If Reduced.PrimaryHeatingType1 = "None" Then
            ' A "None" primary system gets code 699, and it also gets fuel code 699 and controls
            ' code 2699 further down, so all three fields mark the absent system in the same way.
            Reduced.HeatingCodePrimary = 699
        ElseIf IsBoilerEfficiencySourceDatabase(Reduced.BoilerSelect) Then
            ' When the boiler efficiency comes from the database, the primary heating code is left
            ' at 0 and no lookup is made.
            Reduced.HeatingCodePrimary = 0
        ElseIf IsCommunity(Reduced.PrimaryHeatingType1) Then
            ' Community Heating Schemes default primary heating systems
            If Reduced.PrimaryHeatingType1 = "Community scheme - boilers" Then
                Reduced.HeatingCodePrimary = 301
            ElseIf Reduced.PrimaryHeatingType1 = "Community scheme - CHP" Then
                Reduced.HeatingCodePrimary = 302
            ElseIf Reduced.PrimaryHeatingType1 = "Community scheme - heat pump" Then
                Reduced.HeatingCodePrimary = 304
            Else
                ' Any community type not named above falls back to 301, the code also used for
                ' community boilers.
                Reduced.HeatingCodePrimary = 301
            End If
        Else
            strLookUpTable = "983 RdSAP2005-SAP - Heating Systems"
            strFieldName = "HeatingCode"

            ' The system is matched on all four parts of the primary heating description together,
            ' and rows flagged ExcludeRDSAP are ignored. Each text value goes through sqlText
            ' before it is joined into the criteria.
            strSearchCriteria = "PrimaryHeatingType = " & sqlText(Reduced.PrimaryHeatingType1) _
                            & " AND PrimaryHeatingFuel = " & sqlText(Reduced.PrimaryHeatingType2) _
                            & " AND BoilerType = " & sqlText(Reduced.PrimaryHeatingType3) _
                            & " AND BoilerOptions = " & sqlText(Reduced.PrimaryHeatingType4) _
                            & " AND ExcludeRDSAP = 0"

            If sqlFindField(strLookUpTable, strFieldName, strDB_Item, strSearchCriteria, Nothing) Then
                Reduced.HeatingCodePrimary = CLng(strDB_Item)
            Else
                Reduced.HeatingCodePrimary = 0
            End If
        End If

        ' Get the primary fuel type
        strPrimaryFuelType = GetPrimaryFuelType(Reduced.PrimaryHeatingType2)
        ' Find fuel code for primary heating system
        strLookUpTable = "983 RdSAP2005-SAP - Fuel Prices"
        strFieldName = "FuelCode"
        strSearchCriteria = "FuelType = " & sqlText(strPrimaryFuelType)
        ' The None test comes first, so a dwelling without primary heating never runs the fuel
        ' price lookup and always keeps fuel code 699.
        If Reduced.PrimaryHeatingType1 = "None" Then
            Reduced.FuelCodePrimary = 699
        ElseIf sqlFindField(strLookUpTable, strFieldName, strDB_Item, strSearchCriteria, Nothing) Then
            Reduced.FuelCodePrimary = CLng(strDB_Item)
        Else
            Reduced.FuelCodePrimary = 0
        End If


        ' Get Heating Controls Code
        If Reduced.PrimaryHeatingType1 = "None" Then
            Reduced.HeatingCodeControls = 2699
        Else
            strLookUpTable = "983 RdSAP2005-SAP - Heating System Controls"
            strFieldName = "HeatingCode"

            ' Group is bracketed because it is an SQL keyword. The group number is joined as
            ' unquoted text, and the control type is quoted through sqlText.
            aryFields = {"[Group] = ", CStr(Reduced.PrimaryHeatingGroup) _
                         , " AND ControlType = ", sqlText(Reduced.PrimaryHeatingControlType), " AND ExcludeRdSAP = 0"}
            strSearchCriteria = String.Concat(aryFields)

            If sqlFindField(strLookUpTable, strFieldName, strDB_Item, strSearchCriteria, Nothing) Then
                Reduced.HeatingCodeControls = CLng(strDB_Item)
            Else
                Reduced.HeatingCodeControls = 0
            End If
        End If

        ' Get the primary fuel type
        ' Get the secondary fuel type
        strPrimaryFuelType = GetPrimaryFuelType(Reduced.PrimaryHeatingType2)
        ' The secondary fuel code is looked up whether or not a secondary system exists. A fuel
        ' name that matches no FuelType row, such as Nothing, stores 0.
        strSecondaryFuelType = GetSecondaryFuelType(strPrimaryFuelType, Reduced.SecondaryHeatingType1)
        ' Find fuel code for secondary heating system
        strLookUpTable = "983 RdSAP2005-SAP - Fuel Prices"
        strFieldName = "FuelCode"
        strSearchCriteria = "FuelType = " & sqlText(strSecondaryFuelType)
        If sqlFindField(strLookUpTable, strFieldName, strDB_Item, strSearchCriteria, Nothing) Then
            Reduced.FuelCodeSecondary = CLng(strDB_Item)
        Else
            Reduced.FuelCodeSecondary = 0
        End If


        ' Get the heating codes for secondary heating system
        strLookUpTable = "983 RdSAP2005-SAP - Secondary Heating"
        strFieldName = "HeatingCode"
        ' Secondary heating codes are keyed on both parts of the secondary heating description, so
        ' both must match one row of the table.
        strSearchCriteria = "HeatingType1 = " & sqlText(Reduced.SecondaryHeatingType1) _
                            & " AND HeatingType2 = " & sqlText(Reduced.SecondaryHeatingType2)
        If sqlFindField(strLookUpTable, strFieldName, strDB_Item, strSearchCriteria, Nothing) Then
            Reduced.HeatingCodeSecondary = CLng(strDB_Item)
        Else
            Reduced.HeatingCodeSecondary = 0
        End If

        ' Get the heating codes for hot water heating
        strHotWaterType = Reduced.WaterHeatingType

        ' Hot-water codes are fixed values rather than table lookups: 901 for water heated by the
        ' main system or a combi, CPSU or community scheme, 902 for water from the secondary
        ' system, 903 to 909 for the dedicated heater types, and 0 for any other type. Because
        ' comparison is case-insensitive, "Combi Boiler" here matches the "Combi boiler" spelling
        ' used in GetWaterFuelType.
        If strHotWaterType = "From main heating system" _
        Or strHotWaterType = "Community htg/CHP" _
        Or strHotWaterType = "Combi Boiler" _
        Or strHotWaterType = "Storage Combi Boiler" _
        Or strHotWaterType = "CPSU" _
        Or strHotWaterType = "Electric CPSU" Then
            Reduced.HeatingCodeWater = CLng("901")

        ElseIf strHotWaterType = "From secondary heating system" Then
            Reduced.HeatingCodeWater = CLng("902")

        ElseIf IsElectricImmersion(strHotWaterType) Then
            Reduced.HeatingCodeWater = CLng("903")

        ElseIf strHotWaterType = "Gas Back Boiler" Then
            Reduced.HeatingCodeWater = CLng("904")

        ElseIf strHotWaterType = "Heat exchanger (pre-1998)" Then
            Reduced.HeatingCodeWater = CLng("905")

        ElseIf strHotWaterType = "Heat exchanger (post-1998)" Then
            Reduced.HeatingCodeWater = CLng("906")

        ElseIf strHotWaterType = "Gas single point" Then
            Reduced.HeatingCodeWater = CLng("907")

        ElseIf strHotWaterType = "Gas multi point" Then
            Reduced.HeatingCodeWater = CLng("908")

        ElseIf IsElectricInstantaneous(strHotWaterType) Then
            Reduced.HeatingCodeWater = CLng("909")

        ElseIf strHotWaterType = "None" Then
            ' A water heating type of "None" stores LineEOF converted with CLng, and unrecognised
            ' types store 0.
            Reduced.HeatingCodeWater = CLng(LineEOF)
        Else
            Reduced.HeatingCodeWater = CLng("0")
        End If

        ' Get the fuel type for hot water system

        If strHotWaterType = "None" Then
            Reduced.WaterHeatingFuel = ("None")
            Reduced.FuelCodeWater = 0
        ElseIf strHotWaterType <> Nothing Then
            strPrimaryFuelType = GetPrimaryFuelType(Reduced.PrimaryHeatingType2)
            strSecondaryFuelType = GetSecondaryFuelType(strPrimaryFuelType, Reduced.SecondaryHeatingType1)
            ' s_NA is passed as the DHW-only fuel, so a DHW-only water type yields s_NA as its
            ' fuel name. The fuel name is kept only when the fuel price lookup finds a row;
            ' otherwise both fields are cleared.
            strWaterFuelType = GetWaterFuelType(strPrimaryFuelType, s_NA, strSecondaryFuelType, strHotWaterType)
            ' Find the fuel code for the hot water
            strLookUpTable = "983 RdSAP2005-SAP - Fuel Prices"
            strFieldName = "FuelCode"
            strSearchCriteria = "FuelType = " & sqlText(strWaterFuelType)
            If sqlFindField(strLookUpTable, strFieldName, strDB_Item, strSearchCriteria, Nothing) Then
                Reduced.WaterHeatingFuel = strWaterFuelType
                Reduced.FuelCodeWater = CLng(strDB_Item)
            Else
                Reduced.WaterHeatingFuel = Nothing
                Reduced.FuelCodeWater = 0
            End If
        Else
            Reduced.WaterHeatingFuel = Nothing
            Reduced.FuelCodeWater = 0
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the heating codes for every row of either the improvements table or the survey
    ''' data table and writes each row back by PropertyCode. It returns whether both connections
    ''' opened, not whether each update succeeded. The completion message is shown only for the
    ''' improvements run.
    ''' </summary>
    Public Function InsertHeatingCodes_All(fUpdateImprovements As Boolean) As Boolean
        Dim rs As SqlDataReader = Nothing
        Dim fOK As Boolean
        Dim fRecord As Boolean
        Dim lngRecords As Long
        Dim Reduced As SAP2005DataReduced
        Dim strFilter As String
        Dim strFields As String
        Dim strMessage As String
        Dim strTable As String
        Const BufferSize As Long = 2

        fRecord = True
        lngRecords = 0
        fOK = False

        ' Both connections must open before the reader is requested. The reader holds one
        ' connection while sqlUpdate writes rows inside the loop.
        fOK = sqlOpenConnection

        If fOK Then fOK = sqlOpenConnection2

        ' Get a record set
        If fOK Then
            If fUpdateImprovements Then
                strTable = "Surveys - Energy Survey - Improvements Reduced"
            Else
                strTable = "Surveys - Energy Survey - Data Reduced"
            End If
            If sqlOpenDR(rs, strTable, Nothing, Nothing, Nothing, 0, BufferSize) Then
                ' Each pass handles the current row before calling rs.Read, so the reader must
                ' already be on a row when sqlOpenDR succeeds. The loop ends when rs.Read returns
                ' False, and lngRecords counts the rows processed.
                Do While fRecord
                    lngRecords += 1
                    ReadReducedEnergyData(rs, Reduced)
                    InsertHeatingCodes(Reduced)
                    ' PropertyCode is taken from the reader before it advances, so each update
                    ' targets the row that was just read.
                    strFilter = "PropertyCode = " & rs("PropertyCode")
                    strFields = FormatReducedEnergyFields(Reduced)
                    sqlUpdate(strTable, strFields, strFilter, Nothing)

                    fRecord = rs.Read
                Loop
                sqlCloseDR(rs)
            End If
        End If

        ' Both connections are closed in reverse order of opening, even when opening failed.
        sqlCloseConnection2()
        sqlCloseConnection()

        If fOK And fUpdateImprovements Then
            strMessage = lngRecords & " Energy Assessments have been Updated."
            InfoMessage(strMessage)
        End If

        Return fOK
    End Function

    ''' <summary>
    ''' Runs the full RdSAP calculation for one property. It reads its reduced survey row, assigns
    ''' heating codes, then calculates energy, improvement measures and element bands, each step
    ''' running only if the one before succeeded. Every result structure is then stamped with the
    ''' property code and either inserted or updated in its own table. It returns False as soon as
    ''' any step fails, and in that case nothing is written.
    ''' </summary>
    Public Function CalculateRDSAP2005_PropertyCode(lngPropertyCode As Long) As Boolean
        Dim rs As SqlDataReader = Nothing
        Dim ReducedData As SAP2005DataReduced
        Dim EnergyData As SAP2005Data
        Dim EnergyOutputs As SAP2005Data_Blank
        Dim ReducedImprovements As SAP2005DataReduced
        Dim ImprovementsData As SAP2005Data
        Dim ImprovementsOutputs As SAP2005Data_Blank
        Dim Improvements As SAP2005Improvements
        Dim elements As SAP2005Elements
        Dim estimates As SAP2005Estimates

        Dim fOK As Boolean
        Dim strFilter As String
        Dim strFields As String
        Dim strTable As String
        Const fDebug As Boolean = False


        ReducedData = Nothing
        EnergyData = Nothing
        EnergyOutputs = Nothing
        ReducedImprovements = Nothing
        ImprovementsData = Nothing
        ImprovementsOutputs = Nothing
        Improvements = Nothing
        elements = Nothing
        estimates = Nothing

        ' Read in the reduced data from the table

        strTable = "Surveys - Energy Survey - Data Reduced"
        strFilter = "PropertyCode = " & lngPropertyCode
        sqlOpenConnection()
        ' The reduced row is selected by property code with a limit of one record, so only the
        ' first matching row is used.
        fOK = sqlOpenDR(rs, strTable, Nothing, strFilter, Nothing, 0, 1)

        If fOK Then
            ' Copy record set into structure
            ReadReducedEnergyData(rs, ReducedData)
            sqlCloseDR(rs)
            ' Calculate the heating indexes
            InsertHeatingCodes(ReducedData)
            sqlCloseConnection()
            ' Calculate energy
            fOK = CalculateRDSAP2005(ReducedData, EnergyData, EnergyOutputs, False, 0, Nothing)
            ' Create improvements tables
            If fOK Then fOK = CreateImprovementMeasures(ReducedData, ReducedImprovements, ImprovementsData, ImprovementsOutputs, Improvements, estimates)
            ' Calculate Elements Table
            If fOK Then fOK = CreateElementBands(ReducedData, EnergyData, EnergyOutputs, elements)
            ' Write the structures to SQL Tables

            If fOK Then
                ' PropertyCode is set on every structure before saving, because each save below
                ' filters or inserts by that value.
                ReducedData.PropertyCode = lngPropertyCode
                EnergyData.PropertyCode = lngPropertyCode
                EnergyOutputs.PropertyCode = lngPropertyCode
                ReducedImprovements.PropertyCode = lngPropertyCode
                ImprovementsData.PropertyCode = lngPropertyCode
                ImprovementsOutputs.PropertyCode = lngPropertyCode
                Improvements.PropertyCode = lngPropertyCode
                elements.PropertyCode = lngPropertyCode
                estimates.PropertyCode = lngPropertyCode
                Dim strNewValues As String

                'Save calculated data to database
                sqlOpenConnection()
                strFilter = "PropertyCode = " & lngPropertyCode

                ' Save the SAP2005 Data.
                strTable = "Surveys - Energy Survey - Data Reduced"
                strFields = FormatReducedEnergyFields(ReducedData)
                sqlUpdate(strTable, strFields, strFilter, Nothing)

                ' Save calculations
                strTable = "Surveys - Energy Survey - Calculations"
                ' Each table is upserted: if no row exists for the property it is appended with
                ' the full field-name and value lists, otherwise the existing row is updated with
                ' field assignments.
                If Not sqlHasRecords(strTable, strFilter) Then
                    strFields = FormatCalculationFieldNames()
                    strNewValues = FormatCalculationFieldValues(EnergyOutputs)
                    sqlAppend(strTable, strFields, strNewValues)
                Else
                    strFields = FormatCalculationFields(EnergyOutputs)
                    sqlUpdate(strTable, strFields, strFilter, Nothing)
                End If

                ' Save improvement measures
                strTable = "Surveys - Energy Survey - Improvement Measures"
                If Not sqlHasRecords(strTable, strFilter) Then
                    strFields = FormatImprovementFieldNames()
                    strNewValues = FormatImprovementFieldValues(Improvements)
                    sqlAppend(strTable, strFields, strNewValues)
                Else
                    strFields = FormatImprovementFields(Improvements)
                    sqlUpdate(strTable, strFields, strFilter, Nothing)
                End If

                ' Save elements
                strTable = "Surveys - Energy Survey - Elements"
                If Not sqlHasRecords(strTable, strFilter) Then
                    strFields = FormatElementFieldNames()
                    strNewValues = FormatElementFieldValues(elements)
                    sqlAppend(strTable, strFields, strNewValues)
                Else
                    strFields = FormatElementFields(elements)
                    sqlUpdate(strTable, strFields, strFilter, Nothing)
                End If

                ' Save estimates
                strTable = "Surveys - Energy Survey - Estimates"
                If Not sqlHasRecords(strTable, strFilter) Then
                    strFields = FormatEstimateFieldNames()
                    strNewValues = FormatEstimateFieldValues(estimates)
                    sqlAppend(strTable, strFields, strNewValues)
                Else
                    strFields = FormatEstimateFields(estimates)
                    sqlUpdate(strTable, strFields, strFilter, Nothing)
                End If


                If fDebug Then
                    strTable = "Surveys - Energy Survey - Data"
                    If Not sqlHasRecords(strTable, strFilter) Then
                        strFields = FormatEnergyFieldNames()
                        strNewValues = FormatEnergyFieldValues(EnergyData)
                        sqlAppend(strTable, strFields, strNewValues)
                    Else
                        strFields = FormatEnergyFields(EnergyData)
                        sqlUpdate(strTable, strFields, strFilter, Nothing)
                    End If

                    ' Save improvements
                    strTable = "Surveys - Energy Survey - Improvements"
                    If Not sqlHasRecords(strTable, strFilter) Then
                        strFields = FormatEnergyFieldNames()
                        strNewValues = FormatEnergyFieldValues(EnergyData)
                        sqlAppend(strTable, strFields, strNewValues)
                    Else
                        strFields = FormatEnergyFields(EnergyData)
                        sqlUpdate(strTable, strFields, strFilter, Nothing)
                    End If

                Else
                    If True Then
                        ' The full energy data, the reduced improvements, the improvement outputs
                        ' and the full improvements data are each saved to their own table with
                        ' the same insert-or-update pattern.
                        strTable = "Surveys - Energy Survey - Data"
                        If Not sqlHasRecords(strTable, strFilter) Then
                            strFields = FormatEnergyFieldNames()
                            strNewValues = FormatEnergyFieldValues(EnergyData)
                            sqlAppend(strTable, strFields, strNewValues)
                        Else
                            strFields = FormatEnergyFields(EnergyData)
                            sqlUpdate(strTable, strFields, strFilter, Nothing)
                        End If

                        ' Save improvements
                        strTable = "Surveys - Energy Survey - Improvements Reduced"
                        If Not sqlHasRecords(strTable, strFilter) Then
                            strFields = FormatReducedEnergyFieldNames()
                            strNewValues = FormatReducedEnergyFieldValues(ReducedImprovements)
                            sqlAppend(strTable, strFields, strNewValues)
                        Else
                            strFields = FormatReducedEnergyFields(ReducedImprovements)
                            sqlUpdate(strTable, strFields, strFilter, Nothing)
                        End If

                        ' Save calculations reduced
                        strTable = "Surveys - Energy Survey - Calculations Reduced"
                        If Not sqlHasRecords(strTable, strFilter) Then
                            strFields = FormatCalculationFieldNames()
                            strNewValues = FormatCalculationFieldValues(ImprovementsOutputs)
                            sqlAppend(strTable, strFields, strNewValues)
                        Else
                            strFields = FormatCalculationFields(ImprovementsOutputs)
                            sqlUpdate(strTable, strFields, strFilter, Nothing)
                        End If

                        ' Save improvements
                        strTable = "Surveys - Energy Survey - Improvements"
                        If Not sqlHasRecords(strTable, strFilter) Then
                            strFields = FormatEnergyFieldNames()
                            strNewValues = FormatEnergyFieldValues(ImprovementsData)
                            sqlAppend(strTable, strFields, strNewValues)
                        Else
                            strFields = FormatEnergyFields(ImprovementsData)
                            sqlUpdate(strTable, strFields, strFilter, Nothing)
                        End If
                    End If
                End If
            End If
        End If
        ' The connection opened for the saves is closed here, on both the success and the failure
        ' path.
        sqlCloseConnection()

        Return fOK

    End Function

    ''' <summary>
    ''' Converts the internal s_NA marker into the display text "N/A" and passes every other value
    ''' through unchanged.
    ''' </summary>
    Public Function NotApplicableToNA(strValue As String) As String

        If strValue = s_NA Then
            NotApplicableToNA = "N/A"
        Else
            NotApplicableToNA = strValue
        End If
    End Function

    ''' <summary>
    ''' A window counts as double glazed when its type mentions Double, Secondary or Triple, so
    ''' secondary and triple glazing are grouped with double.
    ''' </summary>
    Public Function RDIsDoubleGlazed(ByVal strWindowType As String) As Boolean
        RDIsDoubleGlazed = False
        If Contains(strWindowType, "Double") _
            Or Contains(strWindowType, "Secondary") _
            Or Contains(strWindowType, "Triple") Then RDIsDoubleGlazed = True
    End Function

    ''' <summary>
    ''' Works out, from external measurements, the ratio of internal to external perimeter and of
    ''' internal to external floor area for the given dwelling type, returning both through the
    ''' ByRef arguments. Example, detached with perimeter 40, area 100 and wall 0.3: eaves length 40
    ''' - 2.4 = 37.6 and internal area 100 - 11.28 - 0.36 = 88.36, giving Pratio 0.94 and Aratio
    ''' 0.8836. An unlisted dwelling type leaves both lengths at 0. A zero perimeter or area gives a
    ''' Double NaN or Infinity rather than an error, and the function always returns True.
    ''' </summary>
    Public Function RDCalculateInternalDimensionsRatio(ByRef dblPratio As Double, ByRef dblAratio As Double, dblWallThickness As Double, dblFloorPerimeter As Double, dblFloorArea As Double, strDwellingType2 As String) As Boolean
        Dim dblEavesLength As Double
        Dim dblGableLength As Double
        Dim dblAdjFloorArea As Double

        ' Compute the internal floor area given the external floor area
        ' Compute the internal perimeter given the external perimeter
        ' Returns the ratios


        Select Case strDwellingType2
            ' ====================================================================================================
            ' Table 1 lookup in RD SAP
            ' ====================================================================================================
            Case Is = "Detached"
                ' Detached
                dblEavesLength = dblFloorPerimeter - 8 * dblWallThickness
                dblAdjFloorArea = dblFloorArea - dblWallThickness * dblEavesLength - 4 * (dblWallThickness ^ 2)
            Case Is = "Semi-Detached", "End-Terrace"
                ' The gable formula takes a square root of P^2 - 8A, so the first branch is used
                ' only when that term is positive. Example: P 40, A 100, wall 0.3 gives 1600 >
                ' 800, gable 0.5 * (40 - 28.28) = 5.86, eaves 38.5 and internal area about 87.39.
                If (dblFloorPerimeter ^ 2 > 8 * dblFloorArea) Then
                    ' Semi Detatched with adjoining
                    dblEavesLength = dblFloorPerimeter - 5 * dblWallThickness
                    dblGableLength = 0.5 * (dblFloorPerimeter - Sqrt(dblFloorPerimeter ^ 2 - 8 * dblFloorArea))
                    dblAdjFloorArea = dblFloorArea - dblWallThickness * (dblFloorPerimeter + 0.5 * dblGableLength) + 3 * (dblWallThickness ^ 2)
                Else
                    dblEavesLength = dblFloorPerimeter - 3 * dblWallThickness
                    dblAdjFloorArea = dblFloorArea - dblWallThickness * (dblFloorPerimeter) + 3 * (dblWallThickness ^ 2)
                End If
            Case Is = "Mid-Terrace"
                dblEavesLength = dblFloorPerimeter - 2 * dblWallThickness
                ' For mid-terraces, 2 * area / perimeter stands in for the length of the
                ' party-wall sides. It is subtracted along with the perimeter, and 2 t^2 is added
                ' back.
                dblAdjFloorArea = dblFloorArea - dblWallThickness * (dblFloorPerimeter + 2 * dblFloorArea / dblFloorPerimeter) + 2 * (dblWallThickness ^ 2)
            Case Is = "Enclosed End-Terrace"
                dblEavesLength = dblFloorPerimeter - 3 * dblWallThickness
                dblAdjFloorArea = dblFloorArea - 1.5 * dblWallThickness * (dblFloorPerimeter) + 2.25 * (dblWallThickness ^ 2)
            Case Is = "Enclosed Mid-Terrace"
                dblEavesLength = dblFloorPerimeter - dblWallThickness
                dblAdjFloorArea = dblFloorArea - dblWallThickness * (dblFloorArea / dblFloorPerimeter + 1.5 * dblFloorPerimeter) + 1.5 * (dblWallThickness ^ 2)
        End Select


        ' ====================================================================================================
        ' Perimeter to Area Ratio formula
        ' ====================================================================================================

        dblPratio = dblEavesLength / dblFloorPerimeter
        dblAratio = dblAdjFloorArea / dblFloorArea

        Return True

    End Function

    ''' <summary>
    ''' Looks up the wall thickness for the wall construction and insulation, with the column chosen
    ''' by age band. Scotland then gets additions for stone and cavity walls. The insulation
    ''' parameter is passed ByVal, so the normalisation below changes only the local copy.
    ''' </summary>
    Public Function RDCalculateWallThickness(strRegion As String, strAgeBand As String, strWallConstruction As String, strWallInsulation As String) As Double
        Dim dblWallThickness As Double
        Dim fRecord As Boolean
        Dim lngDB_Item As Object = Nothing
        Dim strSearchCriteria As String
        Dim strFieldName As String
        Dim strLookUpTable As String

        ' ====================================================================================================
        ' Wall thicknes lookup
        ' ====================================================================================================

        If strWallConstruction = "Cavity" And (strWallInsulation = "Internal" Or strWallInsulation = "External") Then
            ' Cavity walls with internal or external insulation use the thickness row for filled
            ' cavity walls, and unknown insulation uses the "As Built" row.
            strWallInsulation = "Filled Cavity"
        End If

        If strWallInsulation = "Unknown" Then strWallInsulation = "As Built"

        strLookUpTable = "983 RdSAP2005-RDSAP - Wall Thickness"
        ' The age band letter selects the column, so age band "C" reads the AgeBandC field. A
        ' value that does not match a column makes the lookup fail.
        strFieldName = "AgeBand" + strAgeBand
        strSearchCriteria = "WallConstruction = " & sqlText(strWallConstruction) _
                    & " AND WallInsulation = " & sqlText(strWallInsulation)
        fRecord = sqlFindField(strLookUpTable, strFieldName, lngDB_Item, strSearchCriteria, Nothing)
        ' The raw field goes through NullToDouble, so a missing row or a null cell produces
        ' whatever NullToDouble returns for those inputs.
        dblWallThickness = NullToDouble(lngDB_Item)

        ' ====================================================================================================
        ' Account for differences in Scotland
        ' ====================================================================================================
        If strRegion = "Scotland" Then
            ' Any construction whose name starts with "Stone" gains 0.2 when Contains matches the
            ' age band against "AB" and 0.1 otherwise. Example: a looked-up 0.5 becomes 0.6 in the
            ' 0.1 case.
            If Left(strWallConstruction, 5) = "Stone" Then
                If Contains("AB", strAgeBand) Then
                    dblWallThickness = dblWallThickness + 0.2
                Else
                    dblWallThickness = dblWallThickness + 0.1
                End If
            ElseIf strWallConstruction = "Cavity" Then
                ' Scottish cavity walls are 0.05 thicker than the looked-up value. Other
                ' constructions keep the table value unchanged.
                dblWallThickness = dblWallThickness + 0.05
            End If
        End If

        Return dblWallThickness
    End Function

End Class
