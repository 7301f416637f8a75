Option Compare Text

Imports System.Data.OleDb

Partial Public Class SAP2005Calculations
    Inherits SQLInterface
#Region "Calculation Constants"

    ' Boiler Efficiency sources
    Public Const BOILER_SOURCE_LIST As String = "SAP 2005 Table 4b"
    Public Const BOILER_SOURCE_DATABASE As String = "Boiler Efficiency Database"
    Public Const BOILER_SOURCE_DATABASE_GAS As String = "Boiler Efficiency Database (Gas-LPG-Oil)"
    Public Const BOILER_SOURCE_DATABASE_SOLID_FUEL As String = "Boiler Efficiency Database (Solid Fuel)"
    Public Const BOILER_SOURCE_DATABASE_COOKER As String = "Boiler Efficiency Database (Cooker Boilers)"
    Public Const BOILER_SOURCE_DATABASE_COGEN As String = "Boiler Efficiency Database (Micro-Cogeneration)"
    Public Const BOILER_SOURCE_MANUFACTURER As String = "Manufacturers Declared Value"

    ' Gas Fire Efficiency Source
    Public Const GASFIRE_SOURCE_LIST As String = "SAP 2005 Table 4a"
    ''' <summary>
    ''' Same text as BOILER_SOURCE_MANUFACTURER, so a source string alone does not show whether it
    ''' belongs to a boiler or a gas fire.
    ''' </summary>
    Public Const GASFIRE_SOURCE_MANUFACTURER As String = "Manufacturers Declared Value"

    ' Window Efficiency sources
    Public Const WINDOW_SOURCE_LIST As String = "SAP 2005 Table 6e"
    Public Const WINDOW_SOURCE_BFRC As String = "BFRC Declared Values"
    Public Const WINDOW_SOURCE_MANUFACTURER As String = "Manufacturers Declared Values"

    ' Ventilation sources
    Public Const VENTILATION_SOURCE_LIST As String = "SAP 2005 Table 4g"
    Public Const VENTILATION_SOURCE_DATABASE As String = "Product Database"
    Public Const VENTILATION_SOURCE_MANUFACTURER As String = "Data Sheet"

    ' Control Types
    Public Const ControlTypeBoiler As Int32 = 1
    Public Const ControlTypeHeatPump As Int32 = 2
    Public Const ControlTypeCommunity As Int32 = 3
    Public Const ControlTypeElectricStorage As Int32 = 4
    Public Const ControlTypeWarmAir As Int32 = 5
    Public Const ControlTypeRoomHeater As Int32 = 6
    Public Const ControlTypeOther As Int32 = 7

    ' Characters which DO NOT signal the beginning of a data record when 
    ' present in cell A1 of the data worksheet.
    Public Const CharControl As String = "$"
    Public Const CharComment As String = "#"

    ' ***** Contents of the "New Type Inserts and Difference Override value file ******
    ' The following are records that MUST be present in the "TableData.dat" file.
    Public Const LineRevisionInformation As String = "001"
    Public Const LineEOF As String = "999"
    ''' <summary>
    ''' Under Option Compare Text, string comparisons against these markers ignore case.
    ''' </summary>
    Public Const LineEOT As String = "end of Table"

    '   The following is a list of record types that must be present in the 
    '   "TableData.dat" file.
    Public Const TypeBoiler As String = "103"
    Public Const TypeCookerBoiler As String = "131"
    Public Const TypeSolidFuelBoiler As String = "121"
    Public Const TypeCogen As String = "141"

    'Boiler efficiency records
    Public Const TypeFuelPrices As String = "191"

    '   The following is a list of manufacturer specific record types that must be present in the 
    '   "MVDatabase.dat" 
    Public Const TypeManufacturer As String = "102"
    Public Const TypeManufacturerMV As String = "301"

    '   The following is a list of manufacturer specific record types that must be present in the 
    '   "MVDatabase.dat" and "TestDatabase.dat" files.
    '   for different Measures
    Public Const TypeMVC As String = "321"
    Public Const TypeMVD As String = "322"
    Public Const TypeMVF As String = "329"

    ' ***** Contentsc of the "ProgramData11.dat" file ******
    '   The following is a list of record formats that MUST be present in the
    '   "ProgramData.dat" file.
    Public Const FormatBoiler As String = "206"
    Public Const FormatCookerBoiler As String = "231"
    Public Const FormatSolidFuelBoiler As String = "221"
    Public Const FormatSolidFuelBoiler_982 As String = "222"


    Public Const FormatCogen As String = "241"


    Public Const FormatFuelPrices As String = "291"
    Public Const FormatManufacturer As String = "207"
    ''' <summary>
    ''' Shares "207" with FormatManufacturer, so the format code alone cannot tell the two record
    ''' kinds apart.
    ''' </summary>
    Public Const FormatManufacturerMV As String = "207"

    '   The following is a list of manufacturer specific record formats that must be present in the 
    '   "MVDatabase.dat" and "TestDatabase.dat" files.
    Public Const FormatMVC As String = "421"
    Public Const FormatMVD As String = "422"
    Public Const FormatMVF As String = "429"

    'RDSAP version
    Public Const SAP_VERSION As String = "SAP 2005 (Worksheet 9.83)"

    Public Const SAP_SYSTEM_NEW_DESIGNED As String = "New Dwelling - As Designed"
    Public Const SAP_SYSTEM_NEW_BUILT As String = "New Dwelling - As Built"
    Public Const SAP_SYSTEM_EXISTING As String = "Existing Dwelling"
    Public Const SAP_SYSTEM_EXISTING_EXTENDED As String = "Existing Dwelling - Extended"

    ''' <summary>
    ''' SAP ratings are held within 1 to 100 inclusive.
    ''' </summary>
    Public Const MINIMUM_SAP As Int32 = 1
    Public Const MAXIMUM_SAP As Int32 = 100
    Public Const MAXIMUM_FLOOR_AREA As Int32 = 450
    Public Const TARGET_CI As Int32 = 8

    Public Const MAXIMUM_WALL_UVALUE As Double = 0.7
    Public Const MAXIMUM_ROOF_UVALUE As Double = 0.35
    Public Const MAXIMUM_FLOOR_UVALUE As Double = 0.7
    Public Const MAXIMUM_WINDOW_UVALUE As Double = 3.3

    Public Const TARGET_WALL_UVALUE As Double = 0.35
    Public Const TARGET_ROOF_UVALUE As Double = 0.25
    Public Const TARGET_FLOOR_UVALUE As Double = 0.25
    Public Const TARGET_WINDOW_UVALUE As Double = 2.2

    ' See p117 of SAP 2005 document.
    Public Const REFERENCE_WALL_UVALUE As Double = 0.35
    Public Const REFERENCE_ROOF_UVALUE As Double = 0.16
    Public Const REFERENCE_FLOOR_UVALUE As Double = 0.25
    ''' <summary>
    ''' This is an integer while the other U-values are Double. VB's / operator still gives a Double
    ''' result when it is used in division.
    ''' </summary>
    Public Const REFERENCE_WINDOW_UVALUE As Int32 = 2
    Public Const REFERENCE_WINDOW_GVALUE As Double = 0.72
    Public Const REFERENCE_BOILER_EFFICIENCY As Int32 = 78

    Public Const TARGET_PRESSURE_TEST_LEAKAGE_RATE As Int32 = 10
    Public Const ASSUMED_PRESSURE_TEST_LEAKAGE_RATE As Int32 = 15
    ''' <summary>
    ''' These dates are stored as day-first text. Parse them with a day/month/year culture, or the
    ''' day and month swap or fail to parse.
    ''' </summary>
    Public Const PRESSURE_RETEST_DATE As String = "31/10/2007"
    Public Const OIL_BOILER_INCREASED_EFFICIENCY_DATE As String = "31/03/2007"

    Public Const TARGET_BOILER_EFFICIENCY_GAS As Int32 = 86
    Public Const TARGET_BOILER_EFFICIENCY_LPG As Int32 = 86

    Public Const TARGET_BOILER_EFFICIENCY_OIL As Int32 = 85

    Public Const TARGET_BOILER_EFFICIENCY_GAS_RANGE_COOKER As Int32 = 75
    Public Const TARGET_BOILER_EFFICIENCY_GAS_OTHER As Int32 = 86
    Public Const TARGET_BOILER_EFFICIENCY_GAS_ROOM_HEATER As Int32 = 58

    Public Const TARGET_BOILER_EFFICIENCY_OIL_REGULAR As Int32 = 85
    Public Const TARGET_BOILER_EFFICIENCY_OIL_COMBI As Int32 = 82
    Public Const TARGET_BOILER_EFFICIENCY_OIL_NI As Int32 = 82
    Public Const TARGET_BOILER_EFFICIENCY_OIL_RANGE_COOKER As Int32 = 75
    Public Const TARGET_BOILER_EFFICIENCY_OIL_OTHER As Int32 = 86
    Public Const TARGET_BOILER_EFFICIENCY_OIL_ROOM_HEATER As Int32 = 60

    Public Const TARGET_BOILER_EFFICIENCY_SOLID_FUEL As Int32 = 70
    Public Const TARGET_BOILER_EFFICIENCY_WARM_AIR As Int32 = 76
    Public Const TARGET_BOILER_EFFICIENCY_COMMUNITY As Int32 = 85
    ''' <summary>
    ''' Zero means no efficiency target applies to this heating type.
    ''' </summary>
    Public Const TARGET_BOILER_EFFICIENCY_OTHER As Int32 = 0

    Public Const SAP_COLOR_BAD As Int32 = &HFF
    Public Const SAP_COLOR_GOOD As Int32 = &H8000
    Public Const SAP_COLOR_NORMAL As Int32 = &HFF0000

    Public Const SAP_NEW As Int32 = 1
    Public Const SAP_EDIT As Int32 = 2
    Public Const SAP_VIEW As Int32 = 3
    Public Const SAP_PROPERTYDETAILS_NEW As Int32 = 4
    Public Const SAP_PROPERTYDETAILS_EDIT As Int32 = 5
    Public Const SAP_PROPERTYDETAILS_VIEW As Int32 = 6

    Public Const SAP_IMPROVEMENTS As Int32 = 1
    Public Const SAP_PROPERTYDETAILS_IMPROVEMENTS As Int32 = 2

    Public Const SAP_REPORTS As Int32 = 1
    Public Const SAP_PROPERTYDETAILS_REPORTS As Int32 = 2
    Public Const SAP_NO_OF_IMPROVEMENT_ROWS As Int32 = 21
    Public Const SAP_NO_OF_IMPROVEMENT_COLUMNS As Int32 = 8

    ' Used for doors.
    Public Const SAP_DOORAREA As Double = 1.75

    'Used in infilatration heat loss
    Public Const SELECT_ACH As String = "SAP 2005 - Table P1"

    Public Const CALCULATE_ACH As String = "Specified Value"
    Public Const CALCULATE_TMP As String = "Calculated TMP Value"

    Public Const SELECT_TMP As String = "SAP 2005 - Table P7 (TMP Value)"
    Public Const CALCULATE_Y As String = "Calculated Y-Values"
    Public Const SELECT_Y As String = "SAP 2005 - Table P8 (Y-Values)"

    ' Minimum and maximum floor heights for internal floor height.
    Public Const SAP_MINIMUM_FLOOR_HEIGHT As Double = 1.8
    ''' <summary>
    ''' The height limits are 1.8 to 5 inclusive if both ends are checked. The upper limit is an
    ''' integer.
    ''' </summary>
    Public Const SAP_MAXIMUM_FLOOR_HEIGHT As Int32 = 5

    ' Year variables used in prices figuration.
    Public Const lsYearEW As String = "2002"
    Public Const lsYearScotland As String = "2003"
    Public Const lsYearNI As String = "2006"

    ' Levels of Improvement applied
    Public Const s_NA As String = "Not Applicable" ' Improvement can not be applied
    Public Const s_EU As String = "Existing Unknown" ' Improvement level is unknown (measure already installed)
    Public Const s_AI As String = "Already Installed" ' Improvement has already been installed
    Public Const s_EAI As String = "Equivalent Already Installed" ' Equivalent improvement has already been installed
    Public Const s_R As String = "Recommended" ' Improvement can be applied by the user
    Public Const s_S As String = "Superseded" ' Better improvement has been applied
    Public Const s_ETS As String = "Effect Too Small" ' Improvement has too small an effect to be considered
    Public Const s_RC As String = "Recommendation Cancelled" ' Recommendation removed by code

#End Region

    Private lngProgressBarDivisor As Long

    '------------------------------------------------------------
    'Private global variables used in the For modeling wall and roof type data.
    Private WallMaterial As WallMaterialRecord
    Private RoofMaterial As RoofMaterialRecord
    Private strTableNameFuelPrices As String

    'This variable stores all error related information.
    Private strErrorMessage As String = Nothing
    Private strErrorPageName As String = Nothing
    Private strErrorFieldName As String = Nothing
    Private strErrorFieldNameRDSAP As String = Nothing
    Private strErrorValue As String = Nothing

    Public Property ErrorMessage() As String
        Get
            Return strErrorMessage
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property ErrorPageName() As String
        Get
            Return strErrorPageName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property ErrorFieldName() As String
        Get
            Return strErrorFieldName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property ErrorFieldNameRDSAP() As String
        Get
            Return strErrorFieldNameRDSAP
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property ErrorValue() As String
        Get
            Return strErrorValue
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' Page indexes start at 0 until an error sets them.
    ''' </summary>
    Private lngErrorPageIndex As Long = 0
    Private lngErrorPageIndexRDSAP As Long = 0
    Public Property ErrorPageIndex() As Long
        Get
            Return lngErrorPageIndex
        End Get
        Set(ByVal Value As Long)
        End Set
    End Property

    Public Property ErrorPageIndexRDSAP() As Long
        Get
            Return lngErrorPageIndexRDSAP
        End Get
        Set(ByVal Value As Long)
        End Set
    End Property

    Private fOkToContinue As Boolean

    ''' <summary>
    ''' VB array bounds are upper indices, so this holds rows 0 to 21 and columns 0 to 8, one more
    ''' of each than the constants' values.
    ''' </summary>
    Private aImprovements(SAP_NO_OF_IMPROVEMENT_ROWS, SAP_NO_OF_IMPROVEMENT_COLUMNS) As Object
    Private intNoOfImprovements As Integer
    Private dblImprovementFactor As Double
    Private dblImprovementFactorDER As Double
    Private dblImprovementCost As Double


    Private dblTargetEmissionRate As Double

    Private fInitialised As Boolean
    Private fWorksheetDER As Boolean
    Private fWorksheetNotional As Boolean
    Private fWorksheetImproved As Boolean

    Private fUseLatestFuelPrices As Boolean

    '   Debug flagged output message
    Private fDebug As Boolean = True

    '   Debug counter used for both input and output
    Private intCalculationCounter As Integer = 0

    ' Flag used only for Welsh EPCs.
    Private fWelshEPC As Boolean = False

    ' Constructor called whenever a new instance is created.
    Public Sub New(ByVal ConnectionString As String)
        ' The connection string is handed to the base SQLInterface. No other state is set up here,
        ' so the flags below keep their declared defaults.
        sqlSetConnectionString(ConnectionString)
    End Sub

    ''' <summary>
    ''' strMessage has no declared type, so it is taken as Object.
    ''' </summary>
    Public Sub DebugMessage(ByVal strMessage)
        ' Messages are passed on only while the counter is 0 or 1. It starts at 0 here.
        If intCalculationCounter <= 1 Then
            InfoMessage(strMessage)
        End If
    End Sub

    '   Function to extract a single field from the boiler database record.
    Private Function GetBoilerDatabaseField(ByVal strBuffer As String, ByVal intFieldNumber As Integer) As String
        Dim intCurrentCharIndex, intCurrentFieldNumber As Integer
        Dim strValue As String
        Dim intBufferLength As Integer

        intBufferLength = Len(strBuffer)
        intCurrentFieldNumber = 1
        intCurrentCharIndex = 1
        strValue = Nothing

        ' Fields are counted from 1 and split on every comma with no quote handling, so a comma
        ' inside a value starts a new field. For "A,B,C" and field 2, the loop copies "B" and
        ' stops at the second comma, when the counter reaches 3.
        Do While intCurrentFieldNumber <= intFieldNumber And intCurrentCharIndex <= intBufferLength
            If Mid$(strBuffer, intCurrentCharIndex, 1) = "," Then
                intCurrentFieldNumber = intCurrentFieldNumber + 1
            Else
                ' Characters are appended only inside the requested field. An empty field, a field
                ' number past the last comma, or a field number below 1 leaves strValue as
                ' Nothing.
                If intCurrentFieldNumber = intFieldNumber Then
                    strValue = strValue & Mid$(strBuffer, intCurrentCharIndex, 1)
                End If
            End If
            ' The index advances on every character, separators included, so the loop always ends
            ' by the buffer length at the latest.
            intCurrentCharIndex = intCurrentCharIndex + 1
        Loop
        ' Cleaning runs on the whole extracted field after splitting, so commas have already been
        ' used up as separators before sqlRemoveInvalid sees the text.
        strValue = sqlRemoveInvalid(strValue)
        GetBoilerDatabaseField = strValue
    End Function

   End Class
