Option Compare Text
Option Explicit On

''' <summary>
''' Database access for the SAP 2009 classes (System.Data.SqlClient). The connection is shared by
''' every instance, so Module SAP2009 can call these members through the type name. The connection
''' string is set by sqlSetConnectionString; until then it is built from the program's settings
''' (HKCU\Software\AldaVia: SQLServer, SQLDatabase; the program's catalog is "ls" and that name).
''' </summary>
Public Class SAP2009sqlInterface
    Inherits SAP2009General

    ''' <summary>
    ''' Timeout in seconds. OpenOne applies it to each command it prepares, so queries on both
    ''' connections share the same limit.
    ''' </summary>
    Const lsCommandTimeout As Integer = 30

    ''' <summary>
    ''' Two separate connection and command pairs exist, chosen by intConnection in sqlOpenDR2, so a
    ''' second query can run while a reader is still open on the first pair.
    ''' </summary>
    Private Shared cnn As New SqlClient.SqlConnection
    Private Shared cmd As New SqlClient.SqlCommand
    Private Shared cnn2 As New SqlClient.SqlConnection
    Private Shared cmd2 As New SqlClient.SqlCommand
    ''' <summary>
    ''' Stays unset until sqlSetConnectionString is called. Comparing it with vbNullString treats
    ''' both Nothing and an empty string as unset.
    ''' </summary>
    Private Shared ConnectionString As String

    Public Shared Sub sqlSetConnectionString(ByVal strConnectionString As String)
        ' A connection left open on the former database is not used for the new one.
        sqlCloseConnection() : sqlCloseConnection2()
        ConnectionString = strConnectionString
    End Sub

    Public Shared Function sqlGetConnectionString() As String
        If ConnectionString = vbNullString Then
            Dim strServer As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\AldaVia", "SQLServer", Nothing)
            Dim strDatabase As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\AldaVia", "SQLDatabase", Nothing)
            ' Without a server setting, the method falls through and returns ConnectionString
            ' unchanged. The database setting is optional; if it is present, the catalog gets the
            ' "ls" prefix, so a setting of "Main" gives catalog "lsMain".
            If strServer IsNot Nothing Then
                Dim csb As New SqlClient.SqlConnectionStringBuilder
                csb.DataSource = CStr(strServer)
                If strDatabase IsNot Nothing Then csb.InitialCatalog = "ls" & CStr(strDatabase)
                Return csb.ConnectionString
            End If
        End If
        Return ConnectionString
    End Function

    Private Shared Function OpenOne(ByVal c As SqlClient.SqlConnection, ByVal k As SqlClient.SqlCommand) As Boolean
        ' The string is fetched again on every open, so a value set by sqlSetConnectionString
        ' takes effect at the next open. Open throws on failure, so True is returned only after
        ' success.
        c.ConnectionString = sqlGetConnectionString()
        c.Open()
        k.Connection = c
        k.CommandType = CommandType.Text
        k.CommandTimeout = lsCommandTimeout
        Return True
    End Function

    Public Shared Function sqlOpenConnection() As Boolean
        ' The old pair is disposed and fresh objects are created, so each open starts from a new
        ' connection and command.
        sqlCloseConnection()
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        Return OpenOne(cnn, cmd)
    End Function

    Public Shared Sub sqlCloseConnection()
        cmd.Dispose()
        cnn.Dispose()
    End Sub

    Public Shared Function sqlOpenConnection2() As Boolean
        sqlCloseConnection2()
        cnn2 = New SqlClient.SqlConnection
        cmd2 = New SqlClient.SqlCommand
        Return OpenOne(cnn2, cmd2)
    End Function

    Public Shared Sub sqlCloseConnection2()
        cmd2.Dispose()
        cnn2.Dispose()
    End Sub

    ''' <summary>
    ''' Builds "SELECT [TOP n] fields FROM [table] [WHERE ...] [ORDER BY ...]". For example, table
    ''' T, field A, criteria B=1 and top 1 give "SELECT TOP 1 A FROM [T] WHERE B=1". Criteria are
    ''' inserted as raw text, so values inside them need sqlText or sqlTime.
    ''' </summary>
    Public Shared Function sqlOpenDR(ByRef dr As SqlClient.SqlDataReader, ByVal strTableName As String, Optional ByVal strFieldList As String = vbNullString, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString, Optional ByVal lngTopRecords As Long = 0, Optional ByVal intConnection As Integer = 1) As Boolean
        Dim strSQL As String = "SELECT "
        If lngTopRecords > 0 Then strSQL &= "TOP " & CStr(lngTopRecords) & " "
        strSQL &= If(strFieldList = vbNullString, "*", strFieldList) & " FROM [" & strTableName & "]"
        If Not strWhereCriteria = vbNullString Then strSQL &= " WHERE " & strWhereCriteria
        If Not strOrderBy = vbNullString Then strSQL &= " ORDER BY " & strOrderBy
        Return sqlOpenDR2(dr, strSQL, intConnection)
    End Function

    Public Shared Function sqlOpenDR2(ByRef dr As SqlClient.SqlDataReader, ByVal strSQL As String, Optional ByVal intConnection As Integer = 1) As Boolean
        ' Any reader the caller passes in is closed first, so reusing a reader variable releases
        ' its previous result.
        sqlCloseDR(dr)
        ' A caller that has not opened the connection (Module SAP2009) gets it opened here.
        If intConnection = 1 Then
            If cnn.State <> ConnectionState.Open Then sqlOpenConnection()
            cmd.CommandText = strSQL
            dr = cmd.ExecuteReader()
        Else
            If cnn2.State <> ConnectionState.Open Then sqlOpenConnection2()
            cmd2.CommandText = strSQL
            dr = cmd2.ExecuteReader()
        End If
        ' When rows exist, the reader is left on the first row, so callers read fields at once and
        ' call Read only for later rows. When there are no rows, it is closed and False is
        ' returned.
        If dr.IsClosed OrElse Not dr.HasRows Then sqlCloseDR(dr) : Return False
        dr.Read()
        Return True
    End Function

    Public Shared Sub sqlCloseDR(ByRef dr As SqlClient.SqlDataReader)
        If Not dr Is Nothing Then
            If Not dr.IsClosed Then dr.Close()
        End If
    End Sub

    Public Shared Function sqlFindField(ByVal strTableName As String, ByVal strFieldName As String, ByRef objFieldValue As Object, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString) As Boolean
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' TOP 1 on connection 1 means only one row is read; strOrderBy decides which row that is
        ' when several match.
        Dim blnReturn As Boolean = sqlOpenDR(dr, strTableName, strFieldName, strWhereCriteria, strOrderBy, 1, 1)
        If blnReturn Then
            ' The reader's column names carry no brackets, so "[Group]" is looked up as "Group".
            objFieldValue = dr.Item(Replace(Replace(strFieldName, "[", vbNullString), "]", vbNullString))
        End If
        sqlCloseDR(dr)
        Return blnReturn
    End Function

    Public Shared Function sqlFindFields(ByVal strTableName As String, ByRef aFieldNames() As String, ByRef aFieldValues() As Object, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString) As Boolean
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim blnReturn As Boolean = sqlOpenDR(dr, strTableName, Join(aFieldNames, ", "), strWhereCriteria, strOrderBy, 1, 1)
        If blnReturn Then
            ' The array is enlarged only when it is Nothing or shorter than the name list. Each
            ' value goes to the same position as its name.
            If aFieldValues Is Nothing OrElse aFieldValues.Length < aFieldNames.Length Then ReDim Preserve aFieldValues(UBound(aFieldNames))
            For intPosition As Integer = 0 To UBound(aFieldNames)
                aFieldValues(intPosition) = dr.Item(Replace(Replace(aFieldNames(intPosition), "[", vbNullString), "]", vbNullString))
            Next
        End If
        sqlCloseDR(dr)
        Return blnReturn
    End Function

    ''' <summary>
    ''' Returns True exactly when at least one row matches the criteria.
    ''' </summary>
    Public Shared Function sqlHasRecords(ByVal strTableName As String, Optional ByVal strWhereCriteria As String = vbNullString) As Boolean
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim blnReturn As Boolean = sqlOpenDR(dr, strTableName, , strWhereCriteria, , 1, 1)
        sqlCloseDR(dr)
        Return blnReturn
    End Function

    Public Shared Function sqlExecuteCommand(ByVal strSQL As String) As Boolean
        If cnn.State <> ConnectionState.Open Then sqlOpenConnection()
        ' This uses connection 1's command, so it replaces any text sqlOpenDR2 left there.
        ' Failures throw, so the result is always True.
        cmd.CommandText = strSQL
        cmd.ExecuteNonQuery()
        Return True
    End Function

    Public Shared Function sqlText(ByVal strValue As String) As String
        ' Doubling embedded quotes keeps the value one literal, so it's becomes 'it''s'.
        Return "'" & Replace(strValue, "'", "''") & "'"
    End Function

    Public Shared Function sqlTime(ByVal varValue As Object) As String
        If IsDate(varValue) Then
            Dim d As Date = CDate(varValue)
            ' Style 103 tells SQL Server the text is day/month/year, the same order Format writes.
            ' The value therefore reads the same whatever the server's date settings. Anything
            ' that is not a date becomes an unquoted NULL.
            Return "CONVERT(DATETIME, '" & Format(d, "dd/MM/yyyy HH:mm:ss") & "', 103)"
        Else
            Return "NULL"
        End If
    End Function

End Class
