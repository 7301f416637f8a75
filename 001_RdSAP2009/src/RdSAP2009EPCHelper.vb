' Turns dwelling-assessment data into pieces for a printable report: a "DRAFT" watermark on a PDF
' stream, file and resource-path helpers, DataTables built from flat string arrays, star-rating
' strings, and addenda and related-party disclosure text read from SQL tables. Both text loaders
' pick a Welsh or English text column from the record's Region and WelshEPC, and each opens and
' closes its own connection. The nested ConstructRRN class builds a 24-character report reference
' from a 10-digit UPRN, the inspection date, a random pair of digits and the report type,
' scrambled by a checksum-selected permutation.
Imports System.Text.RegularExpressions
Imports System.IO
Imports Aspose.Pdf.Kit
Imports RdSAP2009.SAP2009sqlInterface
Imports RdSAP2009.SAP2009General
Imports SAP2009Calculations
Imports SAP2009Outputs

Public Class RdSAP2009EPCHelper

    ''' <summary>
    ''' Returns a new MemoryStream holding the stamped PDF; the input stream is only read.
    ''' </summary>
    Public Shared Function WaterMarkPDF(ByVal PDFStream As System.IO.Stream) As System.IO.Stream

        'use aspose to add water mark here

        Dim license As New Aspose.Pdf.Kit.License
        ' The licence is applied from the resources folder on every call, before any stamping.
        license.SetLicense(GetResource("Aspose.Total.lic"))

        Dim stamp As New Stamp
        stamp.Rotation = 30
        stamp.SetOrigin(100, 350)
        ' Light grey "DRAFT" in 99-point Arial, drawn at origin (100, 350) and rotated 30 degrees.
        stamp.BindLogo(New FormattedText("DRAFT", System.Drawing.Color.FromArgb(206, 206, 206), "Arial", Aspose.Pdf.Kit.EncodingType.Winansi, False, 99))


        Dim ms As New System.IO.MemoryStream
        Dim pdfFileStamp As PdfFileStamp = New PdfFileStamp(PDFStream, ms)
        pdfFileStamp.AddStamp(stamp)
        pdfFileStamp.Close()
        ' Close flushes the stamped document into ms, and rewinding lets callers read it from the
        ' start.
        ms.Position = 0

        Return ms

    End Function

    ''' <summary>
    ''' Copies from the source stream's current position to its end in 1024-byte chunks, creating or
    ''' overwriting the file, so a source left at its end yields an empty file.
    ''' </summary>
    Public Shared Sub StreamToFile(ByVal StreamToSave As System.IO.Stream, ByVal Filename As String)

        Using stream As New System.IO.FileStream(Filename, System.IO.FileMode.Create)
            Dim count As Integer
            Dim bytes(1023) As Byte
            ' The helper stores Read's result in count inside the condition; the loop stops when
            ' Read returns 0.
            Do While (InlineAssignHelper(count, StreamToSave.Read(bytes, 0, bytes.Length))) <> 0
                stream.Write(bytes, 0, count)
            Loop
        End Using

    End Sub

    ''' <summary>
    ''' Assigns value to target and returns it, letting an assignment act as an expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T

        target = value
        Return value

    End Function

    ''' <summary>
    ''' Builds a path under the application's base directory in resources\epc_files; the file's
    ''' existence is not checked.
    ''' </summary>
    Public Shared Function GetResource(ByVal resourcename As String) As String

        Return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "resources\epc_files\" & resourcename)

    End Function

    ''' <summary>
    ''' Makes a string usable as a file name: spaces become underscores and the listed punctuation
    ''' is removed, so "Flat 1/2, High St." gives "Flat_12_High_St".
    ''' </summary>
    Public Shared Function RemoveIllegalCharacters(ByVal value As String) As String

        ' Spaces are replaced before any removals, so word breaks survive as underscores;
        ' underscores and hyphens are kept.
        value = value.Replace(" ", "_")
        value = value.Replace(":", String.Empty)
        value = value.Replace(";", String.Empty)
        value = value.Replace(".", String.Empty)
        value = value.Replace(",", String.Empty)
        value = value.Replace("'", String.Empty)
        value = value.Replace("/", String.Empty)
        value = value.Replace(">", String.Empty)
        value = value.Replace("<", String.Empty)
        value = value.Replace("|", String.Empty)
        value = value.Replace("+", String.Empty)
        value = value.Replace("*", String.Empty)
        value = value.Replace("%", String.Empty)
        value = value.Replace("!", String.Empty)
        value = value.Replace("£", String.Empty)
        value = value.Replace("$", String.Empty)
        value = value.Replace("^", String.Empty)
        value = value.Replace("&", String.Empty)
        value = value.Replace("(", String.Empty)
        value = value.Replace(")", String.Empty)
        value = value.Replace("=", String.Empty)
        value = value.Replace("[", String.Empty)
        value = value.Replace("]", String.Empty)
        value = value.Replace("{", String.Empty)
        value = value.Replace("}", String.Empty)
        value = value.Replace("@", String.Empty)
        value = value.Replace("#", String.Empty)
        value = value.Replace("~", String.Empty)
        value = value.Replace("?", String.Empty)
        value = value.Replace("`", String.Empty)
        value = value.Replace("¬", String.Empty)
        value = value.Replace("\", String.Empty)
        value = value.Replace("""", String.Empty)

        Return value

    End Function

    ''' <summary>
    ''' row_data is a flat, row-major array holding column_names.Length cells per row, and every
    ''' column is typed String.
    ''' </summary>
    Public Shared Function ConvertArrayToDataTable(ByVal table_name As String, ByVal column_names As String(), ByVal row_data As String()) As DataTable

        Dim dt As New DataTable

        For i As Integer = 0 To column_names.Length - 1
            dt.Columns.Add(New DataColumn(column_names(i).ToString(), GetType(System.String)))
        Next

        Dim j As Integer = 0
        Dim cnt As Integer = 0

        ' Each pass consumes one whole row, so the length of row_data must be a multiple of the
        ' column count. A row whose first cell is null or empty is skipped entirely. With two
        ' columns, {"a","b","","x","c",Nothing} gives rows (a,b) and (c,"").
        While cnt < row_data.Length

            'if no data we dont add a row
            If (String.IsNullOrEmpty(row_data(j))) Then
                j = j + column_names.Length
                cnt = cnt + column_names.Length
            Else
                Dim newRow As DataRow = dt.NewRow

                For i As Integer = 0 To column_names.Length - 1
                    ' Null cells that are not first in their row are stored as empty strings.
                    If row_data(j) Is Nothing Then
                        newRow(column_names(i).ToString) = ""
                    Else
                        newRow(column_names(i).ToString) = row_data(j).ToString()
                    End If

                    j = j + 1
                Next

                dt.Rows.Add(newRow)
                cnt = cnt + column_names.Length
            End If

        End While

        dt.TableName = table_name

        Return dt

    End Function

    ''' <summary>
    ''' Flattens each recommendation into five cells in a fixed order, so column_names is expected
    ''' to hold five names in that order.
    ''' </summary>
    Public Shared Function ConvertCalcRecommendationsToDataTable(ByVal table_name As String, ByVal column_names As String(), ByVal row_data As SAP2009Outputs.CalcRecommendations()) As DataTable

        Dim arr_data As New ArrayList
        Dim j As Integer
        Dim dataarr(), ic As String
        Dim c As SAP2009Outputs.CalcRecommendations

        ' The first cell always contains at least the counter and a space, so no recommendation is
        ' dropped by the empty-row rule in ConvertArrayToDataTable.
        For Each c In row_data
            arr_data.Add(CStr(c.Counter) & " " & c.RecAction)
            arr_data.Add("£" & CStr(c.CostSaving))
            arr_data.Add(c.IndicativeCost)
            arr_data.Add(c.SAPband & " " & CStr(c.SAPrating))
            arr_data.Add(c.EIband & " " & CStr(c.EIrating))
        Next

        j = 1
        ' An empty row_data gives a zero-length array and so a table with columns but no rows.
        ReDim dataarr(arr_data.Count - 1)

        For j = 0 To dataarr.Length - 1
            dataarr(j) = CStr(arr_data(j))
        Next j

        Return ConvertArrayToDataTable(table_name, column_names, dataarr)

    End Function

    ''' <summary>
    ''' Returns five characters with Rating filled stars first: 3 gives three black stars then two
    ''' white ones. Values above 5 give five black stars, and negative values give five white ones.
    ''' </summary>
    Public Shared Function StarRatings(ByVal Rating As Integer) As String

        Dim Stars, ETars, Index As Integer
        Dim Starsc As String

        Dim UnoccupiedStar As Integer = 9734 'unicode for white star
        Dim OccupiedStar As Integer = 9733 'unicode for black star
        Dim NotApplicable As Integer = 8210 'unicode for figure dash

        ' A rating of zero returns a single figure dash instead of stars.
        If Rating = "0" Then
            Return Convert.ToChar(NotApplicable).ToString
        End If

        Starsc = ""

        For Index = 1 To 5

            If Rating >= Index Then
                Starsc = Starsc & Convert.ToChar(OccupiedStar).ToString
            Else
                Starsc = Starsc & Convert.ToChar(UnoccupiedStar).ToString
            End If
        Next

        Return Starsc

    End Function

    ''' <summary>
    ''' Returns the addenda text for the non-zero codes in fields Addenda1 to Addenda10, or an empty
    ''' array if every code is zero.
    ''' </summary>
    Public Shared Function LoadAddendaItemText(ByVal SAP2005DataReducedData As RdSAP2009Data) As String()

        Dim Addenda As New SAP2009sqlInterface
        Dim ReturnStr As String()
        Dim SQL As String
        Dim idrAddendas As SqlClient.SqlDataReader = Nothing
        Dim Next_ As Boolean
        ReDim ReturnStr(-1)

        Dim Counter As Long = 0
        Dim IsDone As Long = 0

        Dim p_addelsIn As New System.Text.StringBuilder
        Dim Fil As Reflection.FieldInfo
        Dim AVal As Integer
        ' Fields are read by reflection from their names; a Nothing value converts to 0 and so
        ' counts as unused.
        For FieldIs As Integer = 1 To 10
            'Try to load a text value from the AddX field
            Fil = SAP2005DataReducedData.GetType.GetField("Addenda" & CStr(FieldIs))
            AVal = Convert.ToInt32(Fil.GetValue(SAP2005DataReducedData))

            If AVal = 0 Then
                'not a value so skip
            Else
                ' Codes are gathered as a comma-separated list for a SQL IN clause, and Counter
                ' records how many were found.
                p_addelsIn.Append(AVal.ToString & ",")
                Counter = Counter + 1
            End If

        Next

        If String.IsNullOrEmpty(p_addelsIn.ToString) Then Return New String() {}

        ' Drops the trailing comma, so "12,30," becomes "12,30".
        p_addelsIn.Remove(p_addelsIn.Length - 1, 1)

        Dim p_la_TextField As String

        ' Welsh text is used only for England and Wales with WelshEPC set. Any other region, or
        ' WelshEPC set outside England and Wales, throws.
        If SAP2005DataReducedData.Region = "England and Wales" And SAP2005DataReducedData.WelshEPC = True Then
            p_la_TextField = "WelshText"
        ElseIf SAP2005DataReducedData.WelshEPC = False And _
            (SAP2005DataReducedData.Region = "England and Wales" Or _
            SAP2005DataReducedData.Region = "Scotland" Or _
            SAP2005DataReducedData.Region = "Northern Ireland") Then
            p_la_TextField = "EnglishText"
        Else
            Throw New System.Exception("Unable to load appenda text for report type '" & SAP2005DataReducedData.Region & "'")
        End If

        Try
            Addenda.sqlOpenConnection()

            SQL = Nothing
            SQL = SQL & "SELECT " & p_la_TextField & " As Text "
            SQL = SQL & "FROM ED_Addenda "
            SQL = SQL & "WHERE CODE IN (" & p_addelsIn.ToString & ") "
            SQL = SQL & "ORDER BY CODE"

            ' The array is sized to the number of codes, but rows come back in code order rather
            ' than field order. A code listed twice is matched only once by IN, and a missing code
            ' matches nothing, so trailing slots can stay Nothing.
            ReDim ReturnStr(CInt(Counter - 1))

            ' The loop reads the current row before calling Read, so it relies on sqlOpenDR2
            ' leaving the reader on the first row when it returns True.
            If Addenda.sqlOpenDR2(idrAddendas, SQL, 1) Then
                Next_ = True
                While Next_
                    ReturnStr(CInt(IsDone)) = CStr(idrAddendas.Item("Text"))
                    IsDone = IsDone + 1

                    Next_ = idrAddendas.Read
                End While
            End If

            Addenda.sqlCloseDR(idrAddendas)
        Finally
            Addenda.sqlCloseConnection()
        End Try

        Return ReturnStr

    End Function

    ''' <summary>
    ''' Looks up the single ED_RPD row whose Code equals the record's RPD, using the same region and
    ''' language rule as the addenda loader. It passes the value through NullToZLS and throws if no
    ''' row is found.
    ''' </summary>
    Public Shared Function LoadRelatedPartyDisclosure(ByVal SAP2005DataReducedData As RdSAP2009Data) As String

        Dim RPD As New SAP2009sqlInterface
        Dim ReturnStr, p_la_TextField As String
        Dim idrText As SqlClient.SqlDataReader = Nothing

        Dim Counter As Long = 0

        Dim p_la_Value As Object = Nothing
        Dim p_ga As New SAP2009General

        If SAP2005DataReducedData.Region = "England and Wales" And SAP2005DataReducedData.WelshEPC = True Then
            p_la_TextField = "WelshText"
        ElseIf SAP2005DataReducedData.WelshEPC = False And _
            (SAP2005DataReducedData.Region = "England and Wales" Or _
            SAP2005DataReducedData.Region = "Scotland" Or _
            SAP2005DataReducedData.Region = "Northern Ireland") Then
            p_la_TextField = "EnglishText"
        Else
            Throw New System.Exception("Unable to load appenda text for report type '" & SAP2005DataReducedData.Region & "'")
        End If

        Try

            RPD.sqlOpenConnection()

            ' RPD is concatenated directly into the filter text, so it must be a numeric code for
            ' the filter to parse.
            If RPD.sqlFindField("ED_RPD", p_la_TextField, p_la_Value, "Code = " & SAP2005DataReducedData.RPD, Nothing) Then
                ReturnStr = p_ga.NullToZLS(p_la_Value, Nothing)
            Else
                Throw New System.Exception("Unable to load related party disclosure text for value '" & SAP2005DataReducedData.RPD & "'")
            End If


        Finally
            RPD.sqlCloseConnection()
        End Try

        Return ReturnStr

    End Function

    ''' <summary>
    ''' Holds only shared members; the private constructor stops instances from being created.
    ''' </summary>
    Public Class ConstructRRN

        Private Sub New()

        End Sub

        Public Enum ReportTypes
            HomeConditionReport = 0
            EnergyPerformanceCertificate = 1
        End Enum

        ''' <summary>
        ''' A UPRN that is not exactly ten digits returns the all-zero reference without further
        ''' work. Otherwise a 19-digit base is built from the UPRN, six transformed date digits, two
        ''' random digits and one report-type digit. The base is permuted and grouped, and the
        ''' checksum digit is appended last.
        ''' </summary>
        Public Shared Function Generate(ByVal UPRN As String, ByVal InspectionDate As Date, ByVal ReportType As ReportTypes) As String

            'Check we have a valid UPRN
            If Not Regex.Match(UPRN, "^\d{10}$").Success Then Return "0000-0000-0000-0000-0000"

            Dim p_la_RecNos As Integer()
            Dim p_as_ChkSums As String()
            Dim ModelKey As String
            Dim p_ln_UPRN As Long
            Dim p_RandNos, p_ld_Date As String
            Dim p_ln_ChkSum As Integer
            Dim p_ln_Rand As New System.Random
            Dim p_ln_RandN As Integer
            Dim p_ln_RepCode As Integer
            Dim p_ls_BaseVal As String
            Dim p_la_SumStr As String
            Dim p_ld_RandAlp As Integer

            Generate = ""

            p_ln_UPRN = Convert.ToInt64(UPRN)

            p_ld_Date = String.Format("{0:yyMMdd}", InspectionDate)

            ' Next(0, 99) excludes its upper bound, so the random part is 00 to 98.
            p_ld_RandAlp = p_ln_Rand.Next(0, 99)

            p_ln_RandN = Convert.ToInt32(p_ld_RandAlp.ToString)

            If ReportType = ReportTypes.EnergyPerformanceCertificate Then
                p_ln_RepCode = "2"
            Else
                p_ln_RepCode = "1"
            End If

            p_ls_BaseVal = UPRN
            ' The yyMMdd digits go through DateTimeCompliment before being appended.
            p_ls_BaseVal = p_ls_BaseVal & DateTimeCompliment(p_ld_Date.ToString)

            ' Single-digit values are zero-padded so the base always stays 19 characters long.
            If p_ln_RandN <= 9 Then
                p_ls_BaseVal = p_ls_BaseVal & "0" & p_ln_RandN
            Else
                p_ls_BaseVal = p_ls_BaseVal & p_ln_RandN
            End If

            p_ls_BaseVal = p_ls_BaseVal & p_ln_RepCode.ToString

            ' The checksum is the digit sum of the base Mod 7; a base whose digits sum to 84 gives
            ' "0".
            ModelKey = GenerateCheckSum(p_ls_BaseVal)

            p_la_SumStr = ModelKey

            ' Each checksum value 0 to 6 selects one permutation of positions 1 to 19, with pairs
            ' 0/4, 1/5 and 2/6 sharing a table.
            Select Case p_la_SumStr

                Case "0", "4"
                    p_la_RecNos = New Integer() {5, 19, 11, 7, 8, 17, _
                                                 15, 13, 9, 4, 18, 16, _
                                                 6, 12, 1, 3, 2, 14, _
                                                 10}
                Case "1", "5"
                    p_la_RecNos = New Integer() {2, 4, 12, 10, 18, 14, _
                                                 7, 3, 9, 6, 13, 16, _
                                                 1, 11, 15, 8, 19, 17, _
                                                 5}
                Case "2", "6"
                    p_la_RecNos = New Integer() {3, 13, 11, 10, 17, 6, _
                                                 14, 9, 5, 1, 18, 4, _
                                                 12, 8, 19, 16, 15, 2, _
                                                 7}
                Case "3"
                    p_la_RecNos = New Integer() {17, 4, 9, 14, 2, 6, _
                                                 10, 8, 16, 1, 12, 19, _
                                                 3, 18, 15, 7, 5, 13, _
                                                 11}
                Case Else
                    p_la_RecNos = New Integer() {17, 4, 9, 14, 2, 6, _
                                                 10, 8, 16, 1, 12, 19, _
                                                 3, 18, 15, 7, 5, 13, _
                                                 11}
            End Select

            Dim Encoded As String()

            ' Character i of the base lands at position move(i) - 1; with the first table, the
            ' first UPRN digit moves to index 4.
            Encoded = EncodeValues(p_la_RecNos, p_ls_BaseVal)

            ' Nineteen scrambled characters in groups of 4-4-4-4-3 plus the checksum digit give
            ' the 4-4-4-4-4 layout of 24 characters.
            Generate = FormatString(Encoded) & ModelKey

        End Function

        ''' <summary>
        ''' Swaps 1 with 9 and 3 with 7 and leaves other digits unchanged, so "013579" becomes
        ''' "097531". Applying it twice restores the input.
        ''' </summary>
        Private Shared Function DateTimeCompliment(ByVal value As String) As String

            Dim ReturnValue, Data As String
            Dim Temp As Integer
            ReturnValue = ""

            For Temp = 0 To value.Length - 1
                Data = value.Chars(Temp).ToString
                Select Case Data
                    Case "1" : Data = "9"
                    Case "3" : Data = "7"
                    Case "7" : Data = "3"
                    Case "9" : Data = "1"
                    Case Else
                End Select
                ReturnValue = ReturnValue & Data.ToString
            Next Temp

            Return ReturnValue

        End Function

        ''' <summary>
        ''' Every character must be a decimal digit, or Convert.ToInt32 throws.
        ''' </summary>
        Private Shared Function GenerateCheckSum(ByVal value As String) As String

            Dim Cnt, Temp As Integer
            Cnt = 0

            For Temp = 0 To value.Length - 1
                Cnt = Cnt + Convert.ToInt32(value.Chars(Temp).ToString)
            Next Temp

            ' The result is a single digit from 0 to 6.
            Cnt = Cnt Mod 7

            Return Cnt.ToString

        End Function

        ''' <summary>
        ''' The output always has 19 slots, so move must be a permutation of 1 to 19 and
        ''' compliment_rrn at least 19 characters long.
        ''' </summary>
        Private Shared Function EncodeValues(ByVal move() As Integer, ByVal compliment_rrn As String) As String()

            Dim StringArr() As String
            Dim Temp As Integer
            ReDim StringArr(18)

            For Temp = 0 To StringArr.Length - 1
                StringArr(move(Temp) - 1) = compliment_rrn.Chars(Temp).ToString
            Next
            Return StringArr

        End Function

        Private Shared Function FormatString(ByVal encoded() As String) As String

            Dim ReturnValue As String
            ReturnValue = ""

            For Temp As Integer = 0 To encoded.Length - 1
                ' A hyphen goes before indexes 4, 8, 12 and 16, giving groups of four with a final
                ' group of three.
                If Temp Mod 4 = 0 AndAlso Temp > 0 Then
                    ReturnValue = ReturnValue & "-" & encoded(Temp).ToString
                Else
                    ReturnValue = ReturnValue & encoded(Temp).ToString
                End If
            Next

            Return ReturnValue

        End Function

    End Class

End Class
