Option Compare Text
Option Explicit On


Public Class SQLInterface
	Inherits GeneralFunctions

	Const lsTransactionName As String = "lsTransaction"
	Const lsMaximumBatchSize As Integer = 65536
	Const lsDefaultItem As String = "(Not Selected)"
	Const lsCommandTimeout As Integer = 30

	' Code to manage the ADO connection with the database.

	Private cnn As New SqlClient.SqlConnection
	Private cmd As New SqlClient.SqlCommand

	Private cnn2 As New SqlClient.SqlConnection
	Private cmd2 As New SqlClient.SqlCommand

	Private strBatchSQL As String
	Private lngRecordsAffected As Long
	Private ConnectionString As String
''Updated '18-12-2022
	Public Sub sqlSetConnectionString(ByVal ConnectionString As String)
		Me.ConnectionString = ConnectionString
	End Sub

	Public Function sqlGetConnectionString() As String
		Return ConnectionString
	End Function

	Public Function sqlOpenConnection() As Boolean
		' Performs sqlCloseConnection first (in case we are already connected)
		' Returns true if the connection is successful, else sqlError is displayed and return is false.

		Dim blnReturn As Boolean
		blnReturn = True

		sqlCloseConnection()
		cnn.ConnectionString = sqlGetConnectionString()

		Try
			cnn.Open()
		Catch ex As SqlClient.SqlException
			blnReturn = False
			Call sqlError(ex)
		End Try

		If blnReturn Then

			' 2006-02-14:  Initializes command object, set connection properties and command type.

			cmd.Connection = cnn
			cmd.CommandType = System.Data.CommandType.Text
			cmd.CommandTimeout = lsCommandTimeout
		End If

		Return blnReturn
	End Function

	Public Sub sqlCloseConnection()
		' No return value, errors not trapped.

		' 2006-02-14:  Disposes command object and connection object.  Added to remove object references.

		cmd.Dispose()
		cnn.Dispose()
	End Sub

	Public Function sqlOpenConnection2() As Boolean
		' Performs sqlCloseConnection first (in case we are already connected)
		' Returns true if the connection is successful, else sqlError is displayed and return is false.

		Dim blnReturn As Boolean
		blnReturn = True

		sqlCloseConnection2()
		cnn2.ConnectionString = sqlGetConnectionString()

		Try
			cnn2.Open()
		Catch ex As SqlClient.SqlException
			blnReturn = False
			Call sqlError(ex)
		End Try

		If blnReturn Then

			' 2006-02-14:  Initializes command object, set connection properties and command type.

			cmd2.Connection = cnn2
			cmd2.CommandType = System.Data.CommandType.Text
			cmd2.CommandTimeout = lsCommandTimeout
		End If

		Return blnReturn
	End Function

	Public Sub sqlCloseConnection2()
		' No return value, errors not trapped.

		' 2006-02-14:  Disposes command object and connection object.  Added to remove object references.

		cmd2.Dispose()
		cnn2.Dispose()
	End Sub

	Public Function sqlExecuteCommand(ByVal strSQL As String) As Boolean

		' no result set.
		' Return true if no error occurred

		Dim blnReturn As Boolean
		blnReturn = True

		' 2006-02-14:  Changed to using the existing connection via the command object.

		cmd.CommandText = strSQL

		Try
			lngRecordsAffected = cmd.ExecuteNonQuery()
		Catch ex As SqlClient.SqlException
			lngRecordsAffected = 0
			blnReturn = False
			Call sqlError(ex)
		End Try

		Return blnReturn
	End Function

	Public Function sqlExecuteAggregate(ByVal strSQL As String) As Double

		' 2006-02-14:  Changed to using the existing connection via the command object.

		cmd.CommandText = strSQL

		Try
			Return cmd.ExecuteScalar
		Catch ex As SqlClient.SqlException
			Call sqlError(ex)
			Return 0
		End Try
	End Function

	Public Function sqlRecordsAffected() As Long
		Return lngRecordsAffected
	End Function


	Public Function sqlOpenDS(ByRef ds As DataSet, ByVal strTableName As String, ByVal strDataTableName As String, Optional ByVal strFieldList As String = vbNullString, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString, Optional ByVal lngTopRecords As Long = 0) As Boolean

		Dim cnn As SqlClient.SqlConnection
		Dim da As SqlClient.SqlDataAdapter

		Dim blnReturn As Boolean
		blnReturn = True

		Dim strSQL As String = vbNullString

		If Not strFieldList = vbNullString Then
			If lngTopRecords > 0 Then
				strSQL = strSQL & ("SELECT TOP ") & CStr(lngTopRecords) & (" ") & strFieldList & (" ")
			Else
				strSQL = strSQL & ("SELECT ") & strFieldList & (" ")
			End If
		Else
			If lngTopRecords > 0 Then
				strSQL = strSQL & ("SELECT TOP ") & CStr(lngTopRecords) & (" * ")
			Else
				strSQL = strSQL & ("SELECT * ")
			End If
		End If
		strSQL = strSQL & ("FROM [") & strTableName & ("]")
		If Not strWhereCriteria = vbNullString Then
			strSQL = strSQL & (" WHERE ") & strWhereCriteria
		End If
		If Not strOrderBy = vbNullString Then
			strSQL = strSQL & (" ORDER BY ") & strOrderBy
		End If


		cnn = New SqlClient.SqlConnection(sqlGetConnectionString())
		da = New SqlClient.SqlDataAdapter(strSQL, cnn)
		da.Fill(ds, strDataTableName)
		da.Dispose()
		cnn.Dispose()

		Return blnReturn
	End Function

	Public Function sqlOpenDS2(ByRef ds As DataSet, ByVal strSQL As String, ByRef strTableName As String) As Boolean

		Dim cnn As SqlClient.SqlConnection
		Dim da As SqlClient.SqlDataAdapter
		Dim blnReturn As Boolean
		blnReturn = True

		cnn = New SqlClient.SqlConnection(sqlGetConnectionString())
		da = New SqlClient.SqlDataAdapter(strSQL, cnn)
		da.Fill(ds, strTableName)
		da.Dispose()
		cnn.Dispose()

		Return blnReturn
	End Function

	Public Function sqlOpenDR(ByRef dr As SqlClient.SqlDataReader, ByVal strTableName As String, Optional ByVal strFieldList As String = vbNullString, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString, Optional ByVal lngTopRecords As Long = 0, Optional ByVal intConnection As Integer = 1) As Boolean
		' If Success, then a DataSet is opened, the first record is read and Return true.  Else sqlError is displayed and Return false.
		' Opens a dataset from the database.
		' TableName may be a physical table in the database or a select or cross-tab query stored in the database.

		Dim blnReturn As Boolean
		blnReturn = True

		Dim strSQL As String = vbNullString

		If Not strFieldList = vbNullString Then
			If lngTopRecords > 0 Then
				strSQL &= "SELECT TOP " & CStr(lngTopRecords) & " " & strFieldList & " "
			Else
				strSQL &= "SELECT " & strFieldList & " "
			End If
		Else
			If lngTopRecords > 0 Then
				strSQL &= "SELECT TOP " & CStr(lngTopRecords) & " * "
			Else
				strSQL &= "SELECT * "
			End If
		End If
		strSQL &= "FROM [" & strTableName & "]"
		If Not strWhereCriteria = vbNullString Then
			strSQL &= " WHERE " & strWhereCriteria
		End If
		If Not strOrderBy = vbNullString Then
			strSQL &= " ORDER BY " & strOrderBy
		End If

		' 2006-02-14:  Changed to using the existing connection via the command object.

		If intConnection = 1 Then
			cmd.CommandText = strSQL
		Else
			cmd2.CommandText = strSQL
		End If


		If Not dr Is Nothing Then
			If Not dr.IsClosed Then
				dr.Close()
			End If
		End If

		If intConnection = 1 Then
			cmd.CommandText = strSQL
			dr = cmd.ExecuteReader()
		Else
			cmd2.CommandText = strSQL
			dr = cmd2.ExecuteReader()
		End If

		If blnReturn Then
			If dr.IsClosed Then
				blnReturn = False
			End If
		End If
		If blnReturn Then
			If Not dr.HasRows Then
				blnReturn = False
			End If
		End If
		If blnReturn Then
			dr.Read()
		End If

		Return blnReturn
	End Function

	Public Function sqlOpenDR2(ByRef dr As SqlClient.SqlDataReader, ByVal strSQL As String, Optional ByVal intConnection As Integer = 1) As Boolean
		' If Success, then a DataSet is opened, the first record is read and Return true.  Else sqlError is displayed and Return false.
		' Opens a dataset from the database.
		' TableName may be a physical table in the database or a select query stored in the database.

		Dim blnReturn As Boolean
		blnReturn = True

		If intConnection = 1 Then
			cmd.CommandText = strSQL
		Else
			cmd2.CommandText = strSQL
		End If

		If Not dr Is Nothing Then
			If Not dr.IsClosed Then
				dr.Close()
			End If
		End If

		Try
			If intConnection = 1 Then
				cmd.CommandText = strSQL
				dr = cmd.ExecuteReader()
			Else
				cmd2.CommandText = strSQL
				dr = cmd2.ExecuteReader()
			End If
		Catch ex As SqlClient.SqlException
			blnReturn = False
			Call sqlError(ex)
		End Try

		If blnReturn Then
			If dr.IsClosed Then
				blnReturn = False
			End If
		End If
		If blnReturn Then
			If Not dr.HasRows Then
				blnReturn = False
			End If
		End If
		If blnReturn Then
			dr.Read()
		End If

		Return blnReturn
	End Function

	Public Sub sqlCloseDR(ByRef dr As SqlClient.SqlDataReader)
		' No return value, errors not trapped.

		If Not dr Is Nothing Then
			If Not dr.IsClosed Then
				dr.Close()
			End If
		End If
	End Sub

	Private Function sqlError(ByVal ex As Exception)

		Throw ex
	End Function

	Public Function sqlFindField(ByVal strTableName As String, ByVal strFieldName As String, ByRef objFieldValue As Object, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString) As Boolean

		Dim dr As SqlClient.SqlDataReader = Nothing
		Dim blnReturn As Boolean
		blnReturn = sqlOpenDR(dr, strTableName, strFieldName, strWhereCriteria, strOrderBy, 1, 1)
		If blnReturn Then

			' Assign the Field value to the variable.

			' 2007-05-29:  With version 2.0 of OLE DB, the field Name for a field within a SELECT statement
			' is the same as the field name entered during the SELECT statement (if entered) or 'Result' if not specified. 
			' Thus remove any [ or ] to prevent 'Column not found' error.

			strFieldName = Replace(strFieldName, "[", vbNullString)
			strFieldName = Replace(strFieldName, "]", vbNullString)

			objFieldValue = dr.Item(strFieldName)

		End If
		Call sqlCloseDR(dr)

		Return blnReturn
	End Function

	Public Function sqlFindFields(ByVal strTableName As String, ByRef aFieldNames() As String, ByRef aFieldValues() As Object, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strOrderBy As String = vbNullString) As Boolean

		Dim dr As SqlClient.SqlDataReader = Nothing
		Dim blnReturn As Boolean
		Dim intPosition As Integer

		' Format a list of the fields to select from the passed list of Field names.

		Dim strFieldList As String = vbNullString
		For intPosition = 0 To UBound(aFieldNames)
			If Not strFieldList = vbNullString Then
				strFieldList &= ", "
			End If
			strFieldList &= aFieldNames(intPosition)
		Next

		blnReturn = sqlOpenDR(dr, strTableName, strFieldList, strWhereCriteria, strOrderBy, 1, 1)
		If blnReturn Then

			' Set up an array of the values from the selected fields.

			For intPosition = 0 To UBound(aFieldNames)
				aFieldValues(intPosition) = dr.Item(aFieldNames(intPosition))
			Next
		End If
		Call sqlCloseDR(dr)

		Return blnReturn
	End Function

	Public Function sqlHasRecords(ByVal strTableName As String, Optional ByVal strWhereCriteria As String = vbNullString) As Boolean

		Dim dr As SqlClient.SqlDataReader = Nothing
		Dim blnReturn As Boolean
		blnReturn = sqlOpenDR(dr, strTableName, , strWhereCriteria, , 1, 1)
		Call sqlCloseDR(dr)


		Return blnReturn
	End Function

	Public Function sqlDelete(ByVal strTableName As String, Optional ByVal strWhereCriteria As String = vbNullString) As Boolean
		' Accepts a Table Name and a WHERE criteria and returns true if successful, false otherwise.

		Dim blnReturn As Boolean

		Dim strSQL As String = vbNullString

		strSQL &= "DELETE FROM [" & strTableName & "]"
		If Not strWhereCriteria = vbNullString Then
			strSQL &= " WHERE " & strWhereCriteria
		End If

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function


	Public Function sqlDelete2(ByVal strSQL As String) As Boolean
		' Accepts the rest of a DELETE statement and returns true if successful, false otherwise.

		Dim blnReturn As Boolean

		strSQL = "DELETE " & strSQL

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlTruncate(ByVal strTableName As String) As Boolean

		Dim blnReturn As Boolean

		Dim strSQL As String = "TRUNCATE TABLE [" & strTableName & "]"

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlUpdate(ByVal strTableName As String, ByVal strFieldList As String, Optional ByVal strWhereCriteria As String = vbNullString, Optional ByVal strFromCriteria As String = vbNullString) As Boolean

		Dim blnReturn As Boolean

		Dim strSQL As String = vbNullString

		strSQL &= "UPDATE [" & strTableName & "] "
		strSQL &= ("SET ") & strFieldList

		If Not strFromCriteria = vbNullString Then
			strSQL &= " FROM " & strFromCriteria
		End If

		If Not strWhereCriteria = vbNullString Then
			If Not Left(strWhereCriteria, 6) = ("WHERE ") Then
				strSQL &= " WHERE " & strWhereCriteria
			Else
				strSQL &= " " & strWhereCriteria
			End If
		End If

		blnReturn = sqlExecuteCommand(strSQL)


		Return blnReturn
	End Function

	Public Function sqlAppend(ByVal strTableName As String, ByVal strFieldList As String, ByVal strValueList As String) As Boolean
		' 2004-09-23: Alterations made to allow a function return.

		Dim blnReturn As Boolean

		Dim strSQL As String = vbNullString

		strSQL &= "INSERT INTO [" & strTableName & "] (" & strFieldList & ") "
		strSQL &= "VALUES (" & strValueList & ")"

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function


	Public Sub sqlBatchCreate()
		' 2004-09-23: Starts a batch sql statement.  
		' New commands are appended to the statement and executed in sqlBatchExecute.

		strBatchSQL = vbNullString

	End Sub

	Public Function sqlBatchAppend(ByVal strTableName As String, ByVal strFieldList As String, ByVal strValueList As String) As Boolean
		' Appends a new insert command to the batch sql statement.
		' If the sql statement length is greater than a given amount 
		'   then the statement is executed and the sql statement initialised.
		' 2004-09-23:  New function.

		Dim blnReturn As Boolean = True
		Dim strSQL As String = vbNullString

		strSQL &= "INSERT INTO [" & strTableName & "] (" & strFieldList & ") "
		strSQL &= "VALUES (" & strValueList & ")"

		If (Len(strBatchSQL) + Len(strSQL) + 1) > lsMaximumBatchSize Then  ' +1 for the final semi-colon

			blnReturn = sqlExecuteCommand(strBatchSQL)

			strBatchSQL = vbNullString
		End If

		strBatchSQL &= strSQL & ";"

		Return blnReturn
	End Function

	Public Function sqlBatchUpdate(ByVal strTableName As String, ByVal strFieldList As String, ByVal strWhereCriteria As String) As Boolean
		' Appends a new update command to the batch sql statement.
		' If the sql statement length is greater than a given amount 
		'   then the statement is executed and the sql statement initialised.
		' 2004-09-23:  New function.

		Dim blnReturn As Boolean = True
		Dim strSQL As String = vbNullString

		strSQL &= "UPDATE [" & strTableName & "] "
		strSQL &= "SET " & strFieldList & " "
		strSQL &= "WHERE " & strWhereCriteria

		If (Len(strBatchSQL) + Len(strSQL) + 1) > lsMaximumBatchSize Then  ' +1 for the final semi-colon

			blnReturn = sqlExecuteCommand(strBatchSQL)

			strBatchSQL = vbNullString
		End If

		strBatchSQL &= strSQL & ";"

		Return blnReturn
	End Function

	Public Function sqlBatchDelete(ByVal strTableName As String, Optional ByVal strWhereCriteria As String = vbNullString) As Boolean
		' Appends a new delete command to the batch sql statement.
		' If the sql statement length is greater than a given amount 
		'   then the statement is executed and the sql statement initialised.
		' 2004-09-23:  New function.

		Dim blnReturn As Boolean = True
		Dim strSQL As String = vbNullString

		strSQL &= "DELETE FROM [" & strTableName & "]"
		If Not strWhereCriteria = vbNullString Then
			strSQL &= " WHERE " & strWhereCriteria
		End If

		If (Len(strBatchSQL) + Len(strSQL) + 1) > lsMaximumBatchSize Then  ' +1 for the final semi-colon

			blnReturn = sqlExecuteCommand(strBatchSQL)

			strBatchSQL = vbNullString
		End If

		strBatchSQL &= strSQL & ";"

		Return blnReturn
	End Function

	Public Function sqlBatchExecute() As Boolean
		' Executes the batch sql statement.
		' 2004-09-23:  New function.

		Dim blnReturn As Boolean

		If Not strBatchSQL = vbNullString Then
			blnReturn = sqlExecuteCommand(strBatchSQL)
		Else
			blnReturn = True
		End If

		Return blnReturn
	End Function



	Public Function sqlBatchSQL() As String
		' 2005-03-16:  New function.
		' Returns the batch statement built by sqlBatchAppend.

		Return strBatchSQL
	End Function

	Public Function sqlBatchSize() As Long
		' 2006-08-01:  New function.
		' Determine the length of the current sql statement.

		Return Len(strBatchSQL)
	End Function

	Public Sub sqlBatchDestroy()
		' 2004-09-23: Removes the existing batch sql statement.

		strBatchSQL = vbNullString

	End Sub

	Public Function sqlCount(ByVal strTableName As String, Optional ByVal strCriteria As String = vbNullString) As Long

		Dim strSQL As String = vbNullString

		strSQL &= "SELECT COUNT(*) "
		strSQL &= "FROM [" & strTableName & "]"
		If strCriteria <> vbNullString Then
			strSQL &= " WHERE (" & strCriteria & ")"
		End If

		Return sqlExecuteAggregate(strSQL)

	End Function

	Public Function sqlCount2(ByVal strSQL As String) As Long

		strSQL = "SELECT COUNT(*) " & strSQL

		Return sqlExecuteAggregate(strSQL)
	End Function

	Public Function sqlBeginTrans(Optional ByVal strTransactionName As String = vbNullString) As Boolean
		' 2005-11-18:  New function that initiates a new Transaction.
		' '  Users: TransactionManagement module.

		' ** This function has previously not used a transaction name although it was possible to 
		' specify the name with a parameter.  As a result of this a new transaction was created whenever 
		' this function was called, and hence transactions were NESTED.
		'
		' With SQL Server, if a transaction name is not specified when starting a new transaction then,
		' by default, the transaction is not nested but simply saved.
		'
		' This function now checks the transaction count via sqlCountTrans and appends the number onto the
		' specified name (or on to a defined name if not specified).
		' See sqlCountTrans for information in why this has been done.
		' This allows transactions to be nested.  E.g. Transaction name of 'Transaction4'.


		Dim blnReturn As Boolean
		Dim lngTransCount As Long

		If strTransactionName = vbNullString Then

			lngTransCount = sqlCountTrans() + 1
			strTransactionName = lsTransactionName & lngTransCount
		End If

		Dim strSQL As String = "BEGIN TRANSACTION " & strTransactionName

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlSaveTrans(ByVal strSavepointName As String) As Boolean
		' 2006-10-10:  New function that marks a save point in the transaction.
		' If a rollback is performed for the transaction then the transaction can roll back
		' to the last save point without affecting any database changes made before the point
		' the savepoint was marked.

		Dim blnReturn As Boolean

		Dim strSQL As String = "SAVE TRANSACTION " & strSavepointName

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlRollbackTrans(Optional ByVal strTransactionName As String = vbNullString) As Boolean
		' 2005-11-18:  New function that rolls back the current Transaction.
		' '  Users: TransactionManagement module.

		' ** This function has previously not used a transaction name although it was possible to 
		' specify the name with a parameter.  As a result of this whenever this function was called, the
		' PREVIOUS transaction was being rolled back - not the current one.  This has now been altered.
		'
		' If no name is given, the outermost name that sqlBeginTrans gave is used ('lsTransaction1'),
		' as SQL Server accepts only the outermost name when rolling back nested transactions; this
		' rolls back every nested level.  See sqlCountTrans for the transaction count.

		Dim blnReturn As Boolean
		Dim lngTransCount As Long

		If strTransactionName = vbNullString Then

			' Should also check the Transaction GUID in the case the lngTransCount is zero,
			' therefore this GUID could be added to the name and checked within the database.

			lngTransCount = sqlCountTrans()
			strTransactionName = lsTransactionName & Math.Min(lngTransCount, 1)
		End If

		Dim strSQL As String = "ROLLBACK TRANSACTION " & strTransactionName

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlRollbackTransAll() As Boolean
		' 2008-01-21:  New function that rolls back ALL transactions.

		Dim blnReturn As Boolean

		Dim strSQL As String = "ROLLBACK TRANSACTION"

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlCommitTrans(Optional ByVal strTransactionName As String = vbNullString) As Boolean
		' 2005-11-18:  New function that commits the current Transaction.
		' '  Users: TransactionManagement module.

		' ** This function has previously not used a transaction name although it was possible to 
		' specify the name with a parameter.  As a result of this whenever this function was called, the
		' current transaction was being commited without encompassing all transactions.
		'
		' This function now checks the transaction count via sqlCountTrans and appends the number onto the
		' specified name (or on to a defined name if not specified).
		' See sqlCountTrans for information in why this has been done.
		' This allows transactions to be nested and for transaction specified to be commited.
		' E.g. Transaction name of 'Transaction4'.


		Dim blnReturn As Boolean
		Dim lngTransCount As Long

		If strTransactionName = vbNullString Then

			' Should also check the Transaction GUID in the case the lngTransCount is zero,
			' therefore this GUID could be added to the name and checked within the database.

			lngTransCount = sqlCountTrans()
			strTransactionName = lsTransactionName & lngTransCount

		End If

		Dim strSQL As String = "COMMIT TRANSACTION " & strTransactionName

		blnReturn = sqlExecuteCommand(strSQL)

		Return blnReturn
	End Function

	Public Function sqlCommitTransAll() As Boolean
		' 2008-01-21:  New function that commits all transactions.

		Dim blnReturn As Boolean
		Dim lngTransCount As Long
		Dim ii As Long

		Dim strSQL As String = "COMMIT TRANSACTION"
		lngTransCount = sqlCountTrans()
		'Changed from a cursor loop to for next loop as causing performance issues on a previous project doing it this way.  27/11/09
		For ii = 1 To lngTransCount
			blnReturn = sqlExecuteCommand(strSQL)
		Next

		Return blnReturn
	End Function

	Public Function sqlCountTrans() As Long
		' 2005-11-18:  New function to obtain the number of nested transactions.
		' '  Users: TransactionManagement module.

		' ** There is a potential problem with calling @@TRANCOUNT.  The documentation
		'		states that this will give the number of 'active' transactions or, if called within 
		'		a stored procedure, the number of 'active' transactions at the start of the procedure.
		'		Thus this is probably not to be used as a direct count of transactions.
		'
		' '  It was thought that a new transaction was created for every level, but with SQL Server
		' '  a new transaction is not created if one already exists, it is merely increased by one.
		' '  This information is also not provided in a concise manner from the documentation, which 
		' '  needs to be kept in mind if any further work is done regarding transactions.

		Return sqlExecuteAggregate("SELECT @@TRANCOUNT AS Result")
	End Function

	Public Function sqlIsTrans() As Boolean
		' Returns whether a current transaction is in progress.
		' 2005-11-18:  New function for checking if a transaction is in progress after count 
		' was mistaken for transaction name (which was subject to change).

		Return (sqlCountTrans() > 0)
	End Function


	Public Function sqlSetProperties() As Boolean
		' This function is called when a connection to the database is made.
		' It ensures certain connection properties are turned on or off as required.


		' Set default language to British English so that error messages are provided in English
		' All format strings relate to British English, and month is not capitalised.
		' May be redundant if the database is a Microsoft SQL Server 2000 database and dateformat was 
		' set to dmy in recent SQL Server set-up, but that does not specify language - which may not be 
		' English.  Alternative is to set language to us_english at which point month would be capitalised
		' and maybe formats for date within us_english are dmy -  not necessarily mm/dd/yyyy !

		Dim blnReturn As Boolean

		' 2006-10-05:  Removed sp_defaultlanguage which errored due to Server Role.

		blnReturn = sqlExecuteCommand("SET LANGUAGE 'British English'")

		If blnReturn Then
			blnReturn = sqlExecuteCommand("SET DATEFORMAT dmy")
		End If

		If blnReturn Then
			blnReturn = sqlExecuteCommand("SET NOCOUNT ON")
		End If

		Return blnReturn
	End Function

	Public Function sqlText(ByVal strValue As String) As String
		Return "'" & sqlRemoveInvalid(strValue) & "'"
	End Function

	Public Function sqlLikeText(ByVal strValue As String) As String
		Return "'%" & sqlRemoveInvalid(strValue) & "%'"
	End Function

	Public Function sqlTime(ByVal varValue As Object) As String

		' 28-02-2005:  In an attempt to solve the log on problem with date entry,
		' an additional parameter of ' 00:00:00' has been added with thought that this will
		' explicitly tell SQL Server that this is a time value (on the whole date field - which is
		' not what we require) and so should not be converted.
		' However, it still generates the WRONG date regardless of how the date is entered.

		' '  Note that this function may be used for an SQL INSERT or UPDATE, or it may also be used in an 
		' '  UPDATE query in a where clause (which is other than using specifically recordset values).  If 
		' '  this occurs, then there could be a problem with the data returned if the match is being made on a
		' '  date of hh:mm which is the default.
		' '  For example, if we update a record with a time of '0:00' then search for that record, the WHERE
		' '  clause may convert it to '00:00:00' which is not the same as '0:00'.  Thus a date of hh:mm:ss
		' '  should be applied as the default (removed in this instance) as it is more similar to a datetime.

		If IsDate(varValue) Then

			' 2006-10-06:  The format string now returns 'hh:nn:ss' to allow for seconds.  Thus testing for
			' the end of the string is not sufficient.

			If Hour(varValue) > 0 Or Minute(varValue) > 0 Or Second(varValue) > 0 Then

				Return "CONVERT(DATETIME, '" & varValue & "', 103)"
			Else
				If Contains(varValue, "00:00") Then
					Return "CONVERT(DATETIME, '" & varValue & "', 103)"
				Else
					Return "CONVERT(DATETIME, '" & varValue & " 00:00:00', 103)"
				End If
			End If
		Else
			Return "NULL"
		End If
	End Function


	Public Function sqlInt(ByVal varValue As Object) As String
		If Not IsNull(varValue) Then
			If varValue = -1 Then
				varValue = -1
			ElseIf varValue = 0 Then
				varValue = 0
			End If
			Return "'" & sqlRemoveInvalid(CStr(varValue)) & "'"
		Else
			Return "NULL"
		End If
	End Function


	Public Function sqlRemoveInvalid(ByVal strData As String) As String
		' Changes text containing ' characters (such as a postcode, note the full stop after asterisc)
		' to a string which can be stored in the database.
		strData = Replace(strData, "'", "''")
		Return strData
	End Function

End Class
