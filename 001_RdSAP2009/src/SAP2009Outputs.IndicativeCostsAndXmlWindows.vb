' Produces display text and XML pieces for an RdSAP 2009 output. GetIndicativeCost and GetMeasure
' each open a connection and read the first row matching a criteria string into the class-level
' strTableName, strCriteria and dr. Each then picks columns by record type or by country, closes
' the reader and the connection, and returns the text. The private helpers write text elements to
' an XmlWriter and map input labels to output codes, throwing on labels they do not know.
' PopulateSAPWindows uses them to emit one SAP-Window per used slot of twelve, all inside a single
' SAP-Windows element. Option Compare Text makes every = and Select Case string test here ignore
' case, so "typical" matches "Typical".
Option Compare Text

Imports RdSAP2009.SAP2009Outputs
Imports RdSAP2009.SAP2009Calculations
Imports RdSAP2009.SAP2009InputsOutputs
Imports RdSAP2009.SAP2009Enums

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Constants and Variables"
#End Region 'Constants and Variables

#Region "DB retrieval functions"


#Region "Indicative Cost"
    ' This function retrieves from the database the indicative costs a given record, applying any additional
    ' formatting needed
    '
    ' <Parameter>
    '  strRecType          In      Record type: E (efficiency) or L (improvement)
    '  intNoOfLights       In      Number of lights in the dwelling   (for new light systems)
    '  intNoOfLowEnergyLights  In  Number of low energy lights in the dwelling   (for new light systems)
    '  intNoOfHabitableRooms  In  Number of habitable rooms in a dwelling  (for new heating systems)
    '</parameter>
    '
    ' <RetValue> String containing the indicative cost for the given record </retvalue>

    Public Function GetIndicativeCost(ByVal strRecType As String, _
              Optional ByVal intNoOfLights As Integer = 0, _
              Optional ByVal intNoOfLowEnergyLights As Integer = 0, _
              Optional ByVal intNoOfHabitableRooms As Integer = 0) As String

        ' dblBottom holds the figure for a single cost, and dblRes and dblTop hold the two ends of
        ' a range.
        Dim dblBottom As Double = 0
        Dim dblTop As Double
        Dim dblRes As Double = 0
        dblTop = 0
        Dim strDisplay As String = Nothing

        ' The connection is opened before the query and closed at the end on every path, including
        ' when no row matches.
        sqlOpenConnection()

        strTableName = "Product_IndicativeCosts"
        ' strCriteria and strTableName are class-level, so each call overwrites whatever a
        ' previous query left in them.
        strCriteria = "RecType = " & sqlText(strRecType)

        ' The row is read only when sqlOpenDR returns True; otherwise strDisplay stays Nothing and
        ' the function returns Nothing.
        If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
            ' A CostRange of "Single" produces one amount; any other value produces a "bottom -
            ' top" range.
            If dr("CostRange") = "Single" Then
                ' Set B columns are used only when CostType is exactly "Cost data B applicable",
                ' and set A columns in every other case.
                If dr("CostType") = "Cost data B applicable" Then dblBottom = dr("CostB_BottomOfRange") Else dblBottom = dr("CostA_BottomOfRange")
                ' For E the stored value is a per-light cost, scaled by the lights that are not
                ' yet low energy. For example, a cost of 5 with 10 lights and 4 low energy gives 5
                ' * 6 = 30. A low-energy count above the total gives a negative amount, and the
                ' default zeros give 0.
                If strRecType = "E" Then dblBottom = dblBottom * (intNoOfLights - intNoOfLowEnergyLights)
                ' FormatCurrency with 0 decimals gives a whole amount in the current culture's
                ' currency format.
                strDisplay = FormatCurrency(dblBottom, 0)
            Else
                If dr("CostType") = "Cost data B applicable" Then
                    dblRes = dr("CostB_BottomOfRange")
                    dblTop = dr("CostB_TopOfRange")
                Else
                    dblRes = dr("CostA_BottomOfRange")
                    dblTop = dr("CostA_TopOfRange")
                End If
                ' For L both ends are scaled per habitable room. For example, 100 to 200 with 5
                ' rooms shows as 500 - 1000. E records are not scaled in this branch, and an L
                ' call that omits the room count shows 0 - 0.
                If strRecType = "L" Then dblRes = dblRes * intNoOfHabitableRooms
                If strRecType = "L" Then dblTop = dblTop * intNoOfHabitableRooms

                strDisplay = FormatCurrency(dblRes, 0) & " - " & FormatCurrency(dblTop, 0)

            End If

            ' The reader is closed inside the If because it is open only when sqlOpenDR succeeded.
            sqlCloseDR(dr)
        End If

        sqlCloseConnection()

        Return strDisplay


    End Function
#End Region

#Region "Energy Efficiency Messages"

#Region "Ecaps messages"
    ' This function retrieves from the database the recommended action text for a specified improvement measure,
    ' in the wording for the given country
    '
    ' <Parameter>
    '  strCountry      In      Country of the dwelling
    '  fWelshEPC       In      True for the Welsh language wording
    '  intRecNumber    In      Improvement measure number
    ' </parameter>
    '
    ' <RetValue> String containing the recommended action </retvalue>

    Public Function GetMeasure(ByVal strCountry As String, fWelshEPC As Boolean, ByVal intRecNumber As Integer) As String

        Dim strGetMeasure As String = Nothing


        sqlOpenConnection()

        strTableName = "ED_ImprovementMeasures"

        ' RecNumber is numeric, so the integer is concatenated without quoting.
        strCriteria = "RecNumber = " & intRecNumber

        If sqlOpenDR(dr, strTableName, Nothing, strCriteria, Nothing, 0, 1) Then
            ' The Welsh flag is tested first, so Welsh wording wins whatever the country.
            If fWelshEPC Then
                strGetMeasure = dr("RecAction_Welsh")
            ElseIf strCountry = "England and Wales" Then
                strGetMeasure = dr("RecAction")
            ElseIf strCountry = "Scotland" Then
                strGetMeasure = dr("RecAction_Scotland")
            ElseIf strCountry = "Northern Ireland" Then
                ' A country that matches none of the three names leaves strGetMeasure as Nothing,
                ' even when the row was found.
                strGetMeasure = dr("RecAction_NI")
            End If

            sqlCloseDR(dr)
        End If

        sqlCloseConnection()

        Return strGetMeasure


    End Function
#End Region


#End Region


#End Region


#Region "Shared Functions"

    ''' <summary>
    ''' Writes a complete prefixed element in strNameSpace whose content is strValue; WriteString
    ''' escapes characters such as &lt; and &amp;.
    ''' </summary>
    Private Sub WriteStartElementString(ByRef objWriter As Xml.XmlWriter, ByVal strPrefix As String, ByVal strNameSpace As String, ByVal strName As String, ByVal strValue As String)
        objWriter.WriteStartElement(strPrefix, strName, strNameSpace)
        objWriter.WriteString(strValue)
        objWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Same as WriteStartElementString but with no prefix or namespace argument.
    ''' </summary>
    Private Sub WriteStartElementString2(ByRef objWriter As Xml.XmlWriter, ByVal strName As String, ByVal strValue As String)
        objWriter.WriteStartElement(strName)
        objWriter.WriteString(strValue)
        objWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' DateValue parses the text with the current culture and drops any time part, so the output
    ''' has a four-digit year, two-digit month and two-digit day. Text that cannot be parsed throws.
    ''' </summary>
    Private Function FormatDateXML(ByVal strDate As String) As String
        Dim objDate As Date = DateValue(strDate)
        Return Format(objDate, "yyyy-MM-dd")
    End Function

    Private Function FormatMonthYearXML(ByVal strDate As String) As String
        Dim objDate As Date = DateValue(strDate)
        ' MMM gives the abbreviated month name of the current culture, so the output text depends
        ' on the machine's culture.
        Return Format(objDate, "MMM-yyyy")
    End Function

    Private Function FormatCurrentTimeXML() As String
        Dim objDate As Date = Date.UtcNow
        ' T and Z are not format specifiers here and are copied literally. f keeps only one digit
        ' of the fractional second. The value comes from UtcNow, so it matches the Z marker.
        Return Format(objDate, "yyyy-MM-ddTHH:mm:ss.fZ")
    End Function

    ''' <summary>
    ''' Maps the five glazed-area labels to 1 to 5. Any other text falls out of the Select Case and
    ''' throws.
    ''' </summary>
    Private Function GlazedAreaCode(ByVal value As String) As Integer
        Select Case value
            Case "Typical" : Return 1
            Case "Greater than Typical" : Return 2
            Case "Less than Typical" : Return 3
            Case "Much Greater than Typical" : Return 4
            Case "Much Less than Typical" : Return 5
        End Select
        Throw New System.Exception("Invalid GlazedArea value """ & value & """")
    End Function

    ''' <summary>
    ''' Only "Internal" (1) and "External" (2) are accepted; anything else throws.
    ''' </summary>
    Private Function MeasurementTypeCode(ByVal value As String) As Integer
        Select Case value
            Case "Internal" : Return 1
            Case "External" : Return 2
        End Select
        Throw New System.Exception("Invalid MeasurementTypeCode specified """ & value & """")
    End Function

    Private Function BooleanToYN(ByVal value As Boolean) As String
        If value Then Return "Y"
        Return "N"
    End Function

    ''' <summary>
    ''' Returns the code as text because one result, "ND", is not a number.
    ''' </summary>
    Private Function GlazingTypeCode(ByVal objRdData As RdSAP2009Data) As String
        With objRdData
            ' For double glazing the installation band decides the code. Each band accepts three
            ' label variants with different cut-off years, and an unlisted label throws.
            If .DoubleGlazingTypeMain = "Double" Then
                Select Case .DoubleGlazingInstalledMain
                    Case "A] Pre 2002", "A] Pre 2003", "A] Pre 2006" : Return "1"
                    Case "B] 2002 or Later", "B] 2003 or Later", "B] 2006 or Later" : Return "2"
                    Case "C] Unknown Date" : Return "3"
                End Select
                Throw New System.Exception("Invalid GlazingTypeCode: """ & objRdData.DoubleGlazingInstalledMain & """")
            End If

            ' Secondary, single and triple glazing give 4, 5 and 6 without looking at the
            ' installation date.
            If .DoubleGlazingTypeMain = "Secondary" Then Return "4"
            If .DoubleGlazingTypeMain = "Single" Then Return "5"
            If .DoubleGlazingTypeMain = "Triple" Then Return "6"
            ' This test is reached only when the type is none of the four named ones. In that case
            ' the result is "ND" if the installed date is s_NA, and otherwise the function throws.
            If .DoubleGlazingInstalledMain = s_NA Then Return "ND"
            Throw New System.Exception("Invalid GlazingTypeCode")
        End With
    End Function

#End Region 'Shared Functions

#Region "Windows and Roof Windows"

    ''' <summary>
    ''' The dwelling has twelve fixed window slots, and a slot whose location is s_NA is treated as
    ''' unused.
    ''' </summary>
    Private Sub PopulateSAPWindows(ByVal objRdData As RdSAP2009Data, ByVal objWriter As Xml.XmlWriter, ByVal strPrefix As String, ByVal strNS As String)
        With objRdData
            ' When all twelve slots are unused, nothing is written, not even an empty SAP-Windows
            ' element.
            If .WindowLocation1 = s_NA And _
                .WindowLocation2 = s_NA And _
                .WindowLocation3 = s_NA And _
                .WindowLocation4 = s_NA And _
                .WindowLocation5 = s_NA And _
                .WindowLocation6 = s_NA And _
                .WindowLocation7 = s_NA And _
                .WindowLocation8 = s_NA And _
                .WindowLocation9 = s_NA And _
                .WindowLocation10 = s_NA And _
                .WindowLocation11 = s_NA And _
                .WindowLocation12 = s_NA Then 'Then no SAP window data at all, so nothing to populate for this element
                Exit Sub
            End If

            ' The wrapper is written with the namespace but no explicit prefix, while its child
            ' elements pass strPrefix through WriteStartElementString.
            objWriter.WriteStartElement("SAP-Windows", strNS)

            ' Each slot is tested on its own, so gaps are allowed. For example, slots 1 and 3 used
            ' give two SAP-Window elements, and the slot number itself is not written.
            If .WindowLocation1 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation1))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea1)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType1))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight1))
                ' Closes this SAP-Window; every slot block must keep its start and end calls
                ' paired or later elements nest wrongly.
                objWriter.WriteEndElement()
            End If

            If .WindowLocation2 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation2))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType2))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight2))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation3 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation3))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType3))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight3))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation4 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation4))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType4))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight4))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation5 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation5))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea5)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType5))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight5))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation6 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation6))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea6)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType6))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight6))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation7 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation7))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea7)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType7))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight7))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation8 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation8))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea8)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType8))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight8))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation9 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation9))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea9)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType9))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight9))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation10 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation10))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea10)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType10))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight10))
                objWriter.WriteEndElement()
            End If

            If .WindowLocation11 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation11))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea11)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType11))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight11))
                objWriter.WriteEndElement()
            End If

            ' The last slot follows the same pattern; adding a slot means adding another block
            ' like this one and extending the all-s_NA test above.
            If .WindowLocation12 <> s_NA Then
                objWriter.WriteStartElement("SAP-Window", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Location", BuildingPartCode(.WindowLocation12))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Area", .WindowArea12)
                WriteStartElementString(objWriter, strPrefix, strNS, "Glazing-Type", GlazingInstalledCode(.WindowType12))
                WriteStartElementString(objWriter, strPrefix, strNS, "Window-Type", WindowTypeCode(.Rooflight12))
                objWriter.WriteEndElement()
            End If

            ' Closes SAP-Windows. This runs only when at least one slot was used, matching the
            ' start call that the early Exit Sub skips.
            objWriter.WriteEndElement()
        End With
    End Sub

#End Region 'Windows and Roof Windows

End Class 'SAP2009Outputs
