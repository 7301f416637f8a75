Option Compare Text
Option Explicit On

''' <summary>
''' Base of SAP2009Outputs and RdSAP2009Calculations: constants, lookups and the SAP 2009
''' worksheet (CalculateSAP2009, in SAP2009Calculations.Worksheet.vb).
''' </summary>
Partial Public Class SAP2009Calculations
    Inherits SAP2009sqlInterface

#Region " Constants "
    ''' <summary>
    ''' Two version strings: SAP_VERSION names the SAP 2009 engine and LIFESPAN_VERSION names the
    ''' RdSAP build. Keep both in step with whatever reports quote them.
    ''' </summary>
    Public Const SAP_VERSION As String = "Lifespan SAP 2009 (version 9.90)"
    Public Const LIFESPAN_VERSION As String = "Lifespan RDSAP 2009 (version 9.91)"

    ''' <summary>
    ''' Status texts for recommendations. They are compared as text, case-insensitively under Option
    ''' Compare Text, so changing a value changes what stored data will match.
    ''' </summary>
    Public Const s_NA As String = "Not Applicable"
    Public Const s_R As String = "Recommended"
    Public Const s_RC As String = "Recommendation Cancelled"

    ''' <summary>
    ''' Labels for the source of a distribution-loss figure. The List value names the SAP table the
    ''' figure came from.
    ''' </summary>
    Public Const DistributionLossSource_Unknown As String = "Unknown"
    Public Const DistributionLossSource_Calculated As String = "Calculated"
    Public Const DistributionLossSource_List As String = "SAP 2009 Table 12c"

    ''' <summary>
    ''' Fixed reference values: U-values in W/m²K, a glazing g-value as a fraction, and a minimum
    ''' floor height in metres.
    ''' </summary>
    Public Const TARGET_WALL_UVALUE As Double = 0.3
    Public Const REFERENCE_ROOF_UVALUE As Double = 0.16
    Public Const REFERENCE_WINDOW_GVALUE As Double = 0.72
    Public Const SAP_MINIMUM_FLOOR_HEIGHT As Double = 1.8

    Public Const TB_SOURCE_OTHER As String = "Other"
    Public Const TB_SOURCE_APPROVED As String = "Approved"
    Public Const TB_SOURCE_ACCREDITED As String = "Accredited"
    Public Const TB_SOURCE_NONAPPROVED As String = "Non-approved"
    Public Const TB_SOURCE_NONACCREDITED As String = "Non-accredited"

    ''' <summary>
    ''' Project kinds. IsProjectTypeExisting also treats "RDSAP" and an empty value as existing,
    ''' alongside SAP_SYSTEM_EXISTING.
    ''' </summary>
    Public Const SAP_SYSTEM_EXISTING As String = "Existing Dwelling"
    Public Const SAP_SYSTEM_NEW_BUILT As String = "New Dwelling (As Built)"
    Public Const SAP_SYSTEM_NEW_DESIGNED As String = "New Dwelling (As Designed)"

    ''' <summary>
    ''' Choices for how the air permeability figure was obtained. Stored data is matched against
    ''' these exact texts.
    ''' </summary>
    Public Const PRESSURE_TEST_NONE As String = "No pressure test"
    Public Const PRESSURE_TEST_ASSUMED As String = "Assumed value"
    Public Const PRESSURE_TEST_SMALL As String = "Small development, not tested"
    Public Const PRESSURE_TEST_AVERAGE As String = "Average of tests on dwellings of the same type"
    Public Const PRESSURE_TEST_COMPLETED As String = "Pressure test completed"
    Public Const PRESSURE_TEST_PREDICTED As String = "Predicted (design) value"

    Public Const VENTILATION_SOURCE_LIST As String = "SAP 2009 Table 4g"
    Public Const VENTILATION_SOURCE_MANUFACTURER As String = "Manufacturers Declared Values"
    Public Const SAP_TMP As String = "SAP 2009 Table 1e"

    ' Labels of the product-database sources; the worksheet rows are tagged with their field numbers.
    Public Const TypeGasOilBoiler As String = "PCDF"
    ''' <summary>
    ''' Both manufacturer labels hold the same text "Mfr", so a row's label alone cannot say which
    ''' manufacturer source it came from. The two PCDF formats below share one text in the same way.
    ''' </summary>
    Public Const TypeManufacturer1 As String = "Mfr"
    Public Const TypeManufacturer2 As String = "Mfr"
    Public Const TypeHeatPump As String = "HP"
    Public Const TypeFGHRS As String = "FGHRS"
    Public Const FormatGasOilBoiler As String = "PCDF"
    Public Const FormatCookerBoiler As String = "PCDF"
#End Region

    Public UseLatestFuelPrices As Boolean = True
    ''' <summary>
    ''' LoadStaticValues clears this together with ErrorMessage.
    ''' </summary>
    Public strCalculationType As String
    ''' <summary>Text of the last calculation error (empty when the last calculation succeeded).</summary>
    Public ErrorMessage As String = ""

    Public Structure FlagsMH
        Public fShowFlueType As Boolean
        Public fShowFlueFanAssisted As Boolean
        Public fShowPumpType As Boolean
        Public fShowOilPumpType As Boolean
        Public fShowEmitterType As Boolean
        Public fShowCompensatorType As Boolean
        Public fShowBoilerInterlock As Boolean
        Public fShowThermalStoreType As Boolean
        Public fShowWarmAir As Boolean
        Public fShowBurnerControl As Boolean
        Public fShowRangeCooker As Boolean
        Public fShowHETAS As Boolean
    End Structure

    Public Structure FlagsWH
        Public fHotWaterStoragePresent As Boolean
        Public fShowWaterHeatingFuel As Boolean
        Public fShowHWOnlyBoiler As Boolean
        Public fShowCylinderPresent As Boolean
        Public fShowHotWaterVolume As Boolean
        Public fShowHotWaterStorageLossFactor As Boolean
        Public fShowHotWaterInsulationType As Boolean
        Public fShowHotWaterInsulationThickness As Boolean
        Public fShowCylinderStatPresent As Boolean
        Public fShowPipeInsulationPresent As Boolean
        Public fShowPipeMoreThan15 As Boolean
        Public fShowTimerPresent As Boolean
        Public fShowElectricImmersion As Boolean
        Public fShowSummerImmersionPresent As Boolean
        Public fShowKeepHotFacility As Boolean
        Public fShowCombiTestMethod As Boolean
        Public fShowStorageCombinationBoiler As Boolean
        Public fShowThermalStoreCPSUairingCupboard As Boolean
        Public fShowWinterOperatingTemperature As Boolean
        Public fShowHeatExchangerArea As Boolean
        Public fShowCommunityPlateHeatExchanger As Boolean
    End Structure

#Region " Module SAP2009 helpers reached through an instance "
    ''' <summary>
    ''' Each wrapper returns the SAP2009 module result unchanged and adds no logic, so behaviour
    ''' changes belong in the module.
    ''' </summary>
    Public Function IsWH_CommunityHotWaterOnly(ByVal strHotWaterHeatingType As String) As Boolean
        Return SAP2009.IsWH_CommunityHotWaterOnly(strHotWaterHeatingType)
    End Function
    Public Function IsWH_FromCommunityScheme(ByVal strHotWaterHeatingType As String) As Boolean
        Return SAP2009.IsWH_FromCommunityScheme(strHotWaterHeatingType)
    End Function
    Public Function IsMH_Community(ByVal strPrimaryHeatingType As String) As Boolean
        Return SAP2009.IsMH_Community(strPrimaryHeatingType)
    End Function
    Public Function IsMH_Individual(ByVal strPrimaryHeatingType As String) As Boolean
        Return SAP2009.IsMH_Individual(strPrimaryHeatingType)
    End Function
    Public Function InitHeatingValues(ByVal intNoOfSystems As Integer) As HeatingValues
        Return SAP2009.InitHeatingValues(intNoOfSystems)
    End Function
    Public Function InitHeatingControls() As HeatingControls
        Return SAP2009.InitHeatingControls()
    End Function
#End Region

#Region " Type tests "
    Public Function IsEnvelopeTypeRoof(ByVal intType As sapEnvelopeType) As Boolean
        ' Only pitched and flat roofs count as roofs. Any other envelope type returns False.
        Return intType = sapEnvelopeType.sapEnvelopeType_PitchedRoof Or intType = sapEnvelopeType.sapEnvelopeType_FlatRoof
    End Function
    Public Function IsOpeningTypeDoor(ByVal intType As sapOpeningType) As Boolean
        ' Plain, half-glazed and fully glazed doors all count as doors here. IsOpeningTypeGlazing
        ' then adds the two glazed kinds back in.
        Return intType = sapOpeningType.sapOpeningType_Door Or intType = sapOpeningType.sapOpeningType_DoorHalfGlazed Or intType = sapOpeningType.sapOpeningType_DoorFullyGlazed
    End Function
    Public Function IsOpeningTypeGlazing(ByVal intType As sapOpeningType) As Boolean
        ' Every type that is not a door counts as glazing, including rooflights, and so do half-
        ' and fully glazed doors. A plain door is the only type that returns False.
        Return Not IsOpeningTypeDoor(intType) Or intType = sapOpeningType.sapOpeningType_DoorHalfGlazed Or intType = sapOpeningType.sapOpeningType_DoorFullyGlazed
    End Function
    Public Function IsOpeningTypeRooflight(ByVal intType As sapOpeningType) As Boolean
        Return intType = sapOpeningType.sapOpeningType_RooflightLessThan70 Or intType = sapOpeningType.sapOpeningType_RooflightGreaterThan70
    End Function
    Public Function IsProjectTypeExisting(ByVal strSAPSystem As String) As Boolean
        ' Under Option Compare Text "rdsap" matches as well. Because VB treats Nothing and "" as
        ' equal, an unset or empty system also counts as an existing dwelling.
        Return strSAPSystem = SAP_SYSTEM_EXISTING Or strSAPSystem = "RDSAP" Or strSAPSystem = vbNullString
    End Function
#End Region

#Region " Bands "
    ''' <summary>SAP / EI band from a rating (SAP 2009 Table 14).</summary>
    Public Function GetSAPBand(ByVal intRating As Integer) As String
        ' Cases are tested from the top, so each band takes ratings from its threshold up to the
        ' next one. For example, 68 fails 92, 81 and 69, then meets 55 and gives "D". Zero or
        ' negative ratings give "G".
        Select Case intRating
            Case Is >= 92 : Return "A"
            Case Is >= 81 : Return "B"
            Case Is >= 69 : Return "C"
            Case Is >= 55 : Return "D"
            Case Is >= 39 : Return "E"
            Case Is >= 21 : Return "F"
            Case Else : Return "G"
        End Select
    End Function
#End Region

#Region " Database lookups "
    Public Function GetBoilerDatabaseTableName(ByVal strBoilerSelect As String) As String
        ' Only the five database sources map to a table. Any other value, including an empty one,
        ' gives vbNullString, and ConvertSEDBUK2009_W2A reads that as "no database lookup".
        Select Case strBoilerSelect
            Case BOILER_SOURCE_DATABASE_GAS : Return "Product_MH_GasOil"
            Case BOILER_SOURCE_DATABASE_SOLID_FUEL : Return "Product_MH_SolidFuel"
            Case BOILER_SOURCE_DATABASE_COOKER : Return "Product_MH_Cooker"
            Case BOILER_SOURCE_DATABASE_COGEN : Return "Product_MH_Cogen"
            Case BOILER_SOURCE_DATABASE_HEAT_PUMP : Return "Product_MH_HeatPump"
            Case Else : Return vbNullString
        End Select
    End Function

    Public Function GetCurrentProductDatabaseVersion() As String
        Dim strVersion As String = vbNullString
        Dim objDate As Object = Nothing
        ' The version text is returned only when GetProductDatabaseVersion reports success.
        ' Otherwise the result is empty.
        If GetProductDatabaseVersion(strVersion, objDate) Then Return strVersion
        Return vbNullString
    End Function

    Public Function GetCurrentProductDatabaseDate() As String
        Dim strVersion As String = vbNullString
        Dim objDate As Object = Nothing
        ' The date must pass IsDate before CDate converts it, so a missing or unreadable date
        ' gives an empty string rather than an error. Output is always day/month/year.
        If GetProductDatabaseVersion(strVersion, objDate) AndAlso IsDate(objDate) Then Return Format(CDate(objDate), "dd/MM/yyyy")
        Return vbNullString
    End Function

    Public Function GetCurrentEDVersion() As String
        Dim strVersion As String = vbNullString
        Dim objDate As Object = Nothing
        If GetEDVersion(strVersion, objDate) Then Return strVersion
        Return vbNullString
    End Function

    ''' <summary>Name of a code in a SAP_ table (SAP_Orientation: Code, EnglishText).</summary>
    Public Function GetNameFrom_SAPTable(ByVal strTable As String, ByVal lngCode As Long) As String
        Dim objValue As Object = Nothing
        ' The code is inserted into the filter as a number, for example "Code = 3". A lookup that
        ' fails gives an empty name.
        If sqlFindField("SAP_" & strTable, "EnglishText", objValue, "Code = " & CStr(lngCode)) Then Return NullToZLS(objValue)
        Return vbNullString
    End Function

    ''' <summary>The CO2 fuel of an individual main heating fuel: electricity tariffs are reported as electricity.</summary>
    Public Function GetCO2Fuel_MH_Individual(ByVal strFuel As String) As String
        ' The match is case-insensitive, and any fuel whose first 11 characters spell Electricity,
        ' such as an electricity tariff name, collapses to "Electricity". Shorter strings are
        ' compared whole, so they fail and pass through unchanged.
        If Left(strFuel, 11) = "Electricity" Then Return "Electricity"
        Return strFuel
    End Function

    ''' <summary>Not required for SAP 2009: product data are read from the Product_ tables when used.</summary>
    Public Sub LoadStaticValues()
        ' Only these two fields are reset. No product data is cached, so nothing else needs
        ' loading before a calculation.
        strCalculationType = vbNullString
        ErrorMessage = ""
    End Sub

    ''' <summary>Address of the product database of the Lifespan SAP Web Site; the program sets it from its settings.</summary>
    Public Shared ProductDatabaseAddress As String = "http://localhost:8096/ProductDatabase"

    ''' <summary>
    ''' Downloads the product database from the Lifespan SAP Web Site, replaces the rows of each
    ''' Product_ table it holds and records its version (Product_DatabaseVersion) so later reports
    ''' quote it. The file has "Version" and "Date" lines, then per table a [table] line, a line of
    ''' column names and one line per row, tab-separated.
    ''' </summary>
    Public Sub UpdateProductTables()
        Dim strData As String
        ' Download failures throw here, before any database work starts, so the tables stay
        ' untouched.
        Using client As New Net.WebClient
            client.Encoding = Text.Encoding.UTF8
            strData = client.DownloadString(ProductDatabaseAddress)
        End Using
        Dim strVersion As String = Nothing
        Dim dtDate As Date = Today
        Dim strTable As String = Nothing
        Dim aColumns As String() = Nothing
        ' All deletes and inserts run in one transaction. If anything throws before Commit,
        ' disposing the connection rolls the transaction back, so the tables are never left half
        ' replaced.
        Using c As New SqlClient.SqlConnection(sqlGetConnectionString())
            c.Open()
            Dim t As SqlClient.SqlTransaction = c.BeginTransaction()
            ' Carriage returns are stripped first, so both CRLF and LF files split into the same
            ' lines.
            For Each strLine As String In strData.Replace(vbCr, "").Split(CChar(vbLf))
                If strLine.StartsWith("#") Then Continue For
                If strLine.StartsWith("[") Then
                    ' For example "[Product_MH_Cooker]" gives "Product_MH_Cooker". A Product_
                    ' table is emptied as soon as its header appears, so a section with no rows
                    ' leaves that table empty.
                    strTable = strLine.Trim("["c, "]"c)
                    aColumns = Nothing
                    ' String.Contains is ordinal, so the "Product_" test is case-sensitive even
                    ' under Option Compare Text.
                    If strTable.Contains("Product_") Then Call New SqlClient.SqlCommand("DELETE FROM [" & strTable & "]", c, t).ExecuteNonQuery()
                ElseIf strLine = "" Then
                    ' A blank line closes the current section. Any following lines before the next
                    ' [table] are read as Version/Date pairs.
                    strTable = Nothing
                ElseIf strTable Is Nothing Then
                    Dim aPair As String() = strLine.Split(CChar(vbTab))
                    If aPair(0) = "Version" Then strVersion = aPair(1)
                    ' The date must be exactly yyyy-MM-dd. When no Date line is present, today's
                    ' date is recorded.
                    If aPair(0) = "Date" Then dtDate = Date.ParseExact(aPair(1), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                ElseIf Not strTable.Contains("Product_") Then
                    ' Rows of sections that are not Product_ tables are skipped, and those tables
                    ' are never deleted from.
                    Continue For
                ElseIf aColumns Is Nothing Then
                    ' The first line after a section header is taken as the column names. Every
                    ' later line is a data row.
                    aColumns = strLine.Split(CChar(vbTab))
                Else
                    Dim aValues As String() = strLine.Split(CChar(vbTab))
                    Dim cmd As New SqlClient.SqlCommand("", c, t)
                    Dim lNames As New List(Of String), lValues As New List(Of String)
                    ' Only as many columns as both lists hold are used. Extra values are dropped,
                    ' and columns with no value are left out of the INSERT so they take their
                    ' defaults.
                    For i As Integer = 0 To Math.Min(aColumns.Length, aValues.Length) - 1
                        lNames.Add("[" & aColumns(i) & "]")
                        lValues.Add("@p" & i)
                        ' Every value is sent as a string parameter, so the server converts it to
                        ' the column's type. A value that will not convert throws and undoes the
                        ' whole update.
                        cmd.Parameters.AddWithValue("@p" & i, aValues(i))
                    Next
                    cmd.CommandText = "INSERT INTO [" & strTable & "] (" & String.Join(", ", lNames) & ") VALUES (" & String.Join(", ", lValues) & ")"
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' The Version line is checked only after all tables have been processed. Throwing here
            ' still discards the table changes, because Commit has not run.
            If strVersion Is Nothing Then Throw New IO.InvalidDataException("The Lifespan SAP Web Site sent no product database.")
            ' Product_DatabaseVersion is cleared and refilled so it holds exactly the one new row
            ' that GetCurrentProductDatabaseVersion and GetCurrentProductDatabaseDate read.
            Call New SqlClient.SqlCommand("DELETE FROM [Product_DatabaseVersion]", c, t).ExecuteNonQuery()
            Dim cmdVersion As New SqlClient.SqlCommand("INSERT INTO [Product_DatabaseVersion] ([ProductDatabaseVersion], [ProductDatabaseDate]) VALUES (@version, @date)", c, t)
            cmdVersion.Parameters.AddWithValue("@version", strVersion)
            cmdVersion.Parameters.AddWithValue("@date", dtDate)
            cmdVersion.ExecuteNonQuery()
            t.Commit()
        End Using
    End Sub
#End Region

#Region " Flags "
    ''' <summary>Which data items apply to an individual main heating system (SAP 2009 section 9).</summary>
    Public Function GetFlagsMH(ByVal strFuel As String, ByVal strBoilerSelect As String, ByVal strBoilerType As String, ByVal strBoilerOptions As String, ByVal lngHeatingCode As Long, ByVal lngBoilerCode As Long, ByVal intGroup As Integer) As FlagsMH
        ' Every flag starts False, and each one is then set only from the tests below.
        Dim f As New FlagsMH
        ' SAP 2009 Table 4a codes: 101-199 boilers, 201-227 heat pumps, 501-527 warm air.
        Dim fBoiler As Boolean = (lngHeatingCode >= 101 And lngHeatingCode <= 199) Or strBoilerSelect = BOILER_SOURCE_DATABASE_GAS Or strBoilerSelect = BOILER_SOURCE_DATABASE_SOLID_FUEL Or strBoilerSelect = BOILER_SOURCE_DATABASE_COOKER Or strBoilerSelect = BOILER_SOURCE_MANUFACTURER Or strBoilerSelect = BOILER_SOURCE_MANUFACTURER_2005
        ' A wet system is any boiler, a heat pump (by code or database), or a cogeneration entry.
        ' Pump and emitter items follow it.
        Dim fWet As Boolean = fBoiler Or (lngHeatingCode >= 201 And lngHeatingCode <= 227) Or strBoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Or strBoilerSelect = BOILER_SOURCE_DATABASE_COGEN
        ' Flue items apply only to boilers not burning electricity.
        f.fShowFlueType = fBoiler And Not IsMH_Fuel_Electric(strFuel)
        ' For example, a solid fuel boiler shows the flue type but not the fan-assisted question.
        f.fShowFlueFanAssisted = f.fShowFlueType And Not IsMH_Fuel_Solid(strFuel)
        f.fShowPumpType = fWet
        f.fShowOilPumpType = fBoiler And IsMH_Fuel_Oil(strFuel)
        f.fShowEmitterType = fWet
        f.fShowCompensatorType = fBoiler
        f.fShowBoilerInterlock = fBoiler
        ' The thermal store flag depends only on the boiler type text, whatever the heating code.
        f.fShowThermalStoreType = Contains(strBoilerType, "CPSU") Or Contains(strBoilerType, "thermal store")
        ' Warm air items are chosen by heating code alone, so a database or manufacturer source
        ' never sets this flag.
        f.fShowWarmAir = (lngHeatingCode >= 501 And lngHeatingCode <= 527)
        f.fShowBurnerControl = fBoiler And Not IsMH_Fuel_Electric(strFuel)
        f.fShowRangeCooker = Contains(strBoilerType, "range cooker") Or strBoilerSelect = BOILER_SOURCE_DATABASE_COOKER
        ' HETAS applies to any solid fuel system, whether or not it is a boiler.
        f.fShowHETAS = IsMH_Fuel_Solid(strFuel)
        Return f
    End Function

    ''' <summary>Which data items apply to the water heating system (SAP 2009 section 4).</summary>
    Public Function GetFlagsWH(ByVal objData As SAP2009Data) As FlagsWH
        Dim f As New FlagsWH
        Dim strType As String = objData.HotWaterHeatingType
        ' Instantaneous and ordinary combi heating need no store. A storage combi is excluded from
        ' fCombi, so it still counts as having storage.
        Dim fInstant As Boolean = IsWH_Instantaneous(strType)
        Dim fCombi As Boolean = IsWH_FromCombi(strType) And Not IsWH_FromStorageCombi(strType)
        f.fHotWaterStoragePresent = Not fInstant And Not fCombi
        ' The water heating fuel is asked for only when the water is not heated by the main or
        ' secondary heating.
        f.fShowWaterHeatingFuel = Not IsWH_FromMainHeatingSystem(strType) And Not IsWH_FromSecondaryHeating(strType)
        f.fShowHWOnlyBoiler = IsWH_HotWaterOnlyBoiler(strType)
        f.fShowCylinderPresent = f.fHotWaterStoragePresent
        ' Most cylinder items depend on this flag. It is set only when storage is possible and a
        ' cylinder is recorded, so an instantaneous heater turns every cylinder item off.
        f.fShowHotWaterVolume = f.fHotWaterStoragePresent And objData.CylinderPresent
        f.fShowHotWaterStorageLossFactor = f.fShowHotWaterVolume
        ' Insulation type and thickness are asked for only when the storage loss is not already
        ' known.
        f.fShowHotWaterInsulationType = f.fShowHotWaterVolume And Not objData.HotWaterStorageLossKnown
        f.fShowHotWaterInsulationThickness = f.fShowHotWaterInsulationType
        ' An electric immersion system shows no cylinder thermostat or summer immersion question,
        ' even when a cylinder is present.
        f.fShowCylinderStatPresent = f.fShowHotWaterVolume And Not IsWH_ElectricImmersion(strType)
        f.fShowPipeInsulationPresent = f.fShowHotWaterVolume
        f.fShowPipeMoreThan15 = f.fShowHotWaterVolume And IsWH_FromCommunityScheme(strType)
        f.fShowTimerPresent = f.fShowHotWaterVolume
        f.fShowElectricImmersion = IsWH_ElectricImmersion(strType)
        f.fShowSummerImmersionPresent = f.fShowHotWaterVolume And Not IsWH_ElectricImmersion(strType)
        ' Keep-hot and test method items apply only to non-storage combis.
        f.fShowKeepHotFacility = fCombi
        f.fShowCombiTestMethod = fCombi
        f.fShowStorageCombinationBoiler = IsWH_FromStorageCombi(strType)
        f.fShowThermalStoreCPSUairingCupboard = IsWH_FromCPSU(strType) Or IsWH_FromThermalStore(strType)
        f.fShowWinterOperatingTemperature = IsWH_FromCPSU(strType)
        f.fShowHeatExchangerArea = IsWH_FromThermalStore(strType)
        ' The plate heat exchanger item applies to water from a community scheme and to community
        ' hot water only.
        f.fShowCommunityPlateHeatExchanger = IsWH_FromCommunityScheme(strType) Or IsWH_CommunityHotWaterOnly(strType)
        Return f
    End Function
#End Region

#Region " Boiler efficiency "
    ''' <summary>
    ''' Annual efficiency of a boiler for the worksheet (SAP 2009 Appendix D): a product-database
    ''' entry gives its winter and summer seasonal efficiencies; the annual value weights them by
    ''' the space and water heating shares (D2.2); SEDBUK 2009 values are used as given.
    ''' </summary>
    Public Function ConvertSEDBUK2009_W2A(ByVal strFuel As String, ByVal strBoilerSelect As String, ByVal lngBoilerCode As Long, ByVal strHotWaterHeatingType As String, ByVal dblEfficiency As Double) As Double
        ' A source with no database table, or a code of zero or less, returns the given efficiency
        ' unchanged.
        Dim strTable As String = GetBoilerDatabaseTableName(strBoilerSelect)
        If strTable = vbNullString Or lngBoilerCode <= 0 Then Return dblEfficiency
        Dim aNames() As String = {"EfficiencyWinter", "EfficiencySummer"}
        Dim aValues(1) As Object
        ' If no row is found for the code, the given efficiency is used.
        If Not sqlFindFields(strTable, aNames, aValues, "Code = " & CStr(lngBoilerCode)) Then Return dblEfficiency
        Dim dblWinter As Double = NullToDouble(aValues(0), dblEfficiency)
        ' When the summer column gives nothing, dblWinter is passed as its fallback.
        Dim dblSummer As Double = NullToDouble(aValues(1), dblWinter)
        ' A winter value of zero or less is treated as unusable, and the given efficiency is
        ' returned instead.
        If dblWinter <= 0 Then Return dblEfficiency
        ' Combi boilers heat water at the summer efficiency all year; otherwise the winter value stands.
        If IsWH_FromCombi(strHotWaterHeatingType) Then Return dblSummer
        Return dblWinter
    End Function
#End Region

End Class
