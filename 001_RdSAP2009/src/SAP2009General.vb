' Gathers the shared helpers for an RdSAP 2009 assessment program: menu index constants, assessor
' and scheme contact records, file and folder wrappers, message boxes, string checks, null-safe
' conversions, min/max/rounding arithmetic, a text download and percentage labels. Most members
' are independent and stateless; the only shared state is the property code, which GetPropertyCode
' and GetProjectLabel read after SetPropertyCode writes it. LoadUserDetails is the one database
' path: it opens a connection, reads the user row and then the newest insurance row, and always
' closes the connection. Option Compare Text makes every =, <> and Like on strings in this file
' case-insensitive.
Option Compare Text
Imports System.Net
Imports System.IO
Imports System.Data.SqlClient

Public Class SAP2009General
	
	
#Region "Constants"
	
	''' <summary>
	''' The five -1 indices share one value, so they can't be told apart from each other or from
	''' lsNoIndex.
	''' </summary>
	Public Const lsNoIndex As Integer = -1
	Public Const lsEnvelopesIndex As Integer = -1
	Public Const lsOpeningsIndex As Integer = -1
	Public Const lsVentilationIndex As Integer = -1
	Public Const lsEnergySavingIndex As Integer = -1
	
	' SAP Menu
	
	Public Const lsAddressIndex As Integer = 0
	''' <summary>
	''' Menu positions run from 0 to 17 with no gaps. IsValidDate also uses lsConservatoryIndex
	''' (10), lsBlockIndex (11) and lsMainHeatingIndex (12) as plain numbers, so renumbering these
	''' changes date validation.
	''' </summary>
	Public Const lsSurveyIndex As Integer = 1
	Public Const lsClassificationIndex As Integer = 2
	Public Const lsGeneralIndex As Integer = 3
	Public Const lsWallsIndex As Integer = 4
	Public Const lsWindowsIndex As Integer = 5
	Public Const lsFloorsIndex As Integer = 6
	Public Const lsRoofsIndex As Integer = 7
	Public Const lsRoomsInRoofIndex As Integer = 8
	Public Const lsDimensionsIndex As Integer = 9
	Public Const lsConservatoryIndex As Integer = 10
	Public Const lsBlockIndex As Integer = 11
	Public Const lsMainHeatingIndex As Integer = 12
	Public Const lsMainHeating2Index As Integer = 13
	Public Const lsCommunityIndex As Integer = 14
	Public Const lsSecondaryHeatingIndex As Integer = 15
	Public Const lsWaterHeatingIndex As Integer = 16
	Public Const lsImprovementsIndex As Integer = 17
	
#End Region
	
#Region "Variables"
	''' <summary>
	''' The only instance state read back by other members; it is 0 until SetPropertyCode is called.
	''' </summary>
	Private lngPropertyCode As Long
	Private TempPath As String
#End Region
	
#Region "User account details"
	
	''' <summary>
	''' One assessor's contact, report-permission and insurance data, filled either with fixed
	''' values by GetUserDetails or from the database by LoadUserDetails.
	''' </summary>
	Public Structure UserDetails
		Public CertificateNumber As String
		Public CertificateNumberScotland As String
		Public FirstName As String
		Public LastName As String
		Public Address1 As String
		Public Address2 As String
		Public Address3 As String
		Public Town As String
		Public Postcode As String
		Public Website As String
		Public Email As String
		Public Fax As String
		Public Telephone As String
		Public Qualifications As String
		Public Specialisms As String
		Public CompanyName As String
		Public ReportType1 As Boolean ' SAP & BER
		Public ReportType2 As Boolean ' SAP
		Public ReportType3 As Boolean ' BER
		Public ReportType4 As Boolean ' SAP Conservatory
		Public Insurer As String
		Public PolicyNo As String
		Public EffectiveDate As Date
		Public ExpiryDate As Date
		Public Limit As Double
		
		''' <summary>
		''' Builds a two-line address: Address1, a line feed, then each non-empty optional part
		''' followed by ", ", then Postcode. For example, parts A1, A2, an empty Address3, T and P
		''' give A1, a line break, then "A2, T, P".
		''' </summary>
		Public ReadOnly Property EmployerAddress() As String
			Get
				Dim strEmployerAddress As String
				strEmployerAddress = Address1 & vbLf
				If Not String.IsNullOrEmpty(Address2) = True Then
					strEmployerAddress = strEmployerAddress & Address2 & ", "
				End If
				If Not String.IsNullOrEmpty(Address3) = True Then
					strEmployerAddress = strEmployerAddress & Address3 & ", "
				End If
				If Not String.IsNullOrEmpty(Town) = True Then
					strEmployerAddress = strEmployerAddress & Town & ", "
				End If
				strEmployerAddress = strEmployerAddress & Postcode
				Return strEmployerAddress
			End Get
		End Property
	End Structure
	
	
	Public Structure SchemeDetails
		
		Public SchemeName As String
		Public Website As String
		Public Email As String
		Public Fax As String
		Public Telephone As String
		Public RegisteredName As String
		
		' Complaint
		Public Complaints_Address1 As String
		Public Complaints_Address2 As String
		Public Complaints_Address3 As String
		Public Complaints_Town As String
		Public Complaints_Postcode As String
		
		' Contact
		Public Contact_Address1 As String
		Public Contact_Address2 As String
		Public Contact_Address3 As String
		Public Contact_Town As String
		Public Contact_Postcode As String
	End Structure
	
	''' <summary>
	''' Ignores CertificateNumber and returns the same fixed record on every call; LoadSchemeDetails
	''' is the variant that picks a record by certificate prefix.
	''' </summary>
	Public Function GetSchemeDetails(ByVal CertificateNumber As String) As SchemeDetails
		Dim ScDetails As New SchemeDetails
		ScDetails.SchemeName = "AAA Energy Assessors Ltd"
		ScDetails.Website = "www.aaa.co.uk"
		ScDetails.Email = "assessor@mail.example"
		ScDetails.Fax = "030 5555 5679"
		ScDetails.Telephone = "030 5555 5678"
		ScDetails.RegisteredName = "John Smith"
		
		' Complaint
		ScDetails.Complaints_Address1 = "21A North Avenue"
		ScDetails.Complaints_Address2 = String.Empty
		ScDetails.Complaints_Address3 = String.Empty
		ScDetails.Complaints_Town = "South Baston"
		ScDetails.Complaints_Postcode = "SB8 7QB"
		
		' Contact
		ScDetails.Contact_Address1 = "21 North Avenue"
		ScDetails.Contact_Address2 = String.Empty
		ScDetails.Contact_Address3 = String.Empty
		ScDetails.Contact_Town = "South Baston"
		ScDetails.Contact_Postcode = "SB8 7QD"
		
		Return ScDetails
	End Function
	
	''' <summary>
	''' Selects one of three hard-coded scheme records by the first four characters of
	''' CertificateNumber. StartsWith is a .NET method, so Option Compare Text does not apply and
	''' the prefix match is case-sensitive. A Nothing argument fails on the first StartsWith call.
	''' </summary>
	Private Function LoadSchemeDetails(ByVal CertificateNumber As String) As SchemeDetails
		Dim ScDetails As New SchemeDetails
		
		'-- Determine scheme is with certificate number

		If CertificateNumber.StartsWith("QUID") Then
			'-- Quidos Certification
			ScDetails.SchemeName = "Quidos"
			ScDetails.Website = "http://www.quidos.com"
			ScDetails.Email = "qas@quidos.co.uk"
			ScDetails.Telephone = "01225 324133"
			ScDetails.Fax = "01225 466661"

			'Complaints & Redress
			ScDetails.Complaints_Address1 = "Quidos"
			ScDetails.Complaints_Address2 = "10 Argyle Street"
			ScDetails.Complaints_Address3 = ""
			ScDetails.Complaints_Town = "Bath"
			ScDetails.Complaints_Postcode = "BA2 4BQ"

			'Contact
			ScDetails.Contact_Address1 = "Quidos"
			ScDetails.Contact_Address2 = "10 Argyle Street"
			ScDetails.Contact_Address3 = ""
			ScDetails.Contact_Town = "Bath"
			ScDetails.Contact_Postcode = "BA2 4BQ"
		ElseIf CertificateNumber.StartsWith("RICS") Then
			'-- RICS (Royal Institution of Chatered Surveyors)
			ScDetails.SchemeName = "RICS"
			ScDetails.Website = "http://www.rics.org/newregulation"
			ScDetails.Email = "inspector@rics.org"
			ScDetails.Telephone = "020 7222 7000"
			ScDetails.Fax = "020 7334 3862"

			'Complaints & Redress
			ScDetails.Complaints_Address1 = "RICS Professional Regulation"
			ScDetails.Complaints_Address2 = "PO Box 2291"
			ScDetails.Complaints_Address3 = "Coventry"
			ScDetails.Complaints_Town = "London"
			ScDetails.Complaints_Postcode = "CV4 8ZJ"

			'Contact 
			ScDetails.Contact_Address1 = "RICS Professional Regulation"
			ScDetails.Contact_Address2 = "12 Great George Street"
			ScDetails.Contact_Address3 = "Parliament Square"
			ScDetails.Contact_Town = "London"
			ScDetails.Contact_Postcode = "SW1P 3AD"
		ElseIf CertificateNumber.StartsWith("STRO") Then
			'-- STRO (Stroma)
			ScDetails.SchemeName = "Stroma"
			ScDetails.Website = "http://www.stroma.com"
			ScDetails.Email = "info@stroma.com"
			ScDetails.Telephone = "0845 621 1111"
			ScDetails.Fax = "0845 621 1112"

			'Complaints & Redress
			ScDetails.Complaints_Address1 = "Unit 4"
			ScDetails.Complaints_Address2 = "Pioneer Way"
			ScDetails.Complaints_Address3 = "Pioneer Business Park"
			ScDetails.Complaints_Town = "CASTLEFORD"
			ScDetails.Complaints_Postcode = "WF10 5QU"

			'Contact
			ScDetails.Contact_Address1 = "Unit 4"
			ScDetails.Contact_Address2 = "Pioneer Way"
			ScDetails.Contact_Address3 = ""
			ScDetails.Contact_Town = "CASTLEFORD"
			ScDetails.Contact_Postcode = "WF10 5QU"
		Else
			' Any prefix outside the three recognised ones stops here, so callers never receive a
			' partly filled record.
			Throw New Exception("Scheme details not found")
		End If
		
		
		Return ScDetails
	End Function

	
	''' <summary>
	''' Returns fixed values whatever the caller's state; Qualifications, Specialisms, Insurer and
	''' PolicyNo are left as Nothing rather than empty strings, and Limit is 0.
	''' </summary>
	Public Function GetUserDetails() As UserDetails
		Dim usrDetails As New UserDetails
		
		usrDetails.CertificateNumber = "RICS000001"
		usrDetails.CertificateNumberScotland = "RICS000001"
		usrDetails.FirstName = "John"
		usrDetails.LastName = "Smith"
		usrDetails.Address1 = "27 High Street"
		usrDetails.Address2 = "Central District"
		usrDetails.Address3 = String.Empty
		usrDetails.Town = "Fallowham"
		usrDetails.Postcode = "ND14 3YY"
		usrDetails.Website = "www.jrs.isp.net"
		usrDetails.Email = "assessor@mail.example"
		usrDetails.Fax = "030 5555 1235"
		usrDetails.Telephone = "030 5555 1234"
		usrDetails.Qualifications = Nothing
		usrDetails.Specialisms = Nothing
		usrDetails.CompanyName = "ABC Energy Ratings Ltd"
		
		'-- Report types the inspector is allowed to do.
		usrDetails.ReportType1 = False
		usrDetails.ReportType2 = True
		usrDetails.ReportType3 = True
		usrDetails.ReportType4 = False
		
		'- PI insurance
		usrDetails.Insurer = Nothing
		usrDetails.PolicyNo = Nothing
		usrDetails.EffectiveDate = #1/1/2007#
		usrDetails.ExpiryDate = #12/31/2008#
		usrDetails.Limit = 0
		
		Return usrDetails
	End Function
	
	''' <summary>
	''' Loads an assessor from two tables through one connection: the account row first, then the
	''' most recent insurance row. A missing row in either table throws, and the Finally block
	''' closes the connection whether or not that happens.
	''' </summary>
	Private Function LoadUserDetails(ByVal userid As Integer) As UserDetails
		'-- SQL Statment
		Dim sql As SAP2009sqlInterface
		Dim ssql As String
		Dim usrDetails As New UserDetails
		
		' The user id is concatenated into the SQL text as a number via CStr. The two certificate
		' columns are wrapped in IsNull on the server, so those two never come back as database
		' nulls.
		ssql = "select " & vbLf
		ssql &= "IsNull([CertificateNumber],'') As [CertificateNumber]," & vbLf
		ssql &= "IsNull([CertificateNumberScotland],'') As [CertificateNumberScotland]," & vbLf
		ssql &= "[FirstName]," & vbLf
		ssql &= "[LastName]," & vbLf
		ssql &= "[Address_1] As [Address1]," & vbLf
		ssql &= "[Address_2] As [Address2]," & vbLf
		ssql &= "[Address_3] As [Address3]," & vbLf
		ssql &= "[Town/City] As [Town]," & vbLf
		ssql &= "[PostalCode] as [Postcode]," & vbLf
		ssql &= "[Website]," & vbLf
		ssql &= "[EmailAddress] As [Email]," & vbLf
		ssql &= "[Fax]," & vbLf
		ssql &= "[Telephone]," & vbLf
		ssql &= "[Qualifications]," & vbLf
		ssql &= "[Specialisms]," & vbLf
		ssql &= "[CompanyName]," & vbLf
		ssql &= "[InspectorType]" & vbLf
		ssql &= "from [ixbevex.com_lsEPC_9_82].[dbo].[SAP User accounts]" & vbLf
		ssql &= "where " & vbLf
		ssql &= "[UserId]=" & CStr(userid) & vbLf
		
		'-- Open database connection
		sql = New SAP2009sqlInterface
		' The connection must be open before the Try, because the Finally block closes it
		' unconditionally.
		sql.sqlOpenConnection()
		
		Try
			Dim fResult As Boolean
			Dim obj As SqlDataReader = Nothing
			
			'-- Getting user details
			fResult = sql.sqlOpenDR2(obj, ssql, 1)
			If fResult = True Then
				' FirstName, LastName and Address1 are assigned without NullToZLS, so a database
				' null in those columns raises a cast exception and the load fails; the other text
				' columns turn null into Nothing.
				usrDetails.CertificateNumber = obj("CertificateNumber")
				usrDetails.CertificateNumberScotland = obj("CertificateNumberScotland")
				usrDetails.FirstName = obj("FirstName")
				usrDetails.LastName = obj("LastName")
				usrDetails.Address1 = obj("Address1")
				usrDetails.Address2 = NullToZLS(obj("Address2"))
				usrDetails.Address3 = NullToZLS(obj("Address3"))
				usrDetails.Town = NullToZLS(obj("Town"))
				usrDetails.Postcode = NullToZLS(obj("Postcode"))
				usrDetails.Website = NullToZLS(obj("Website"))
				usrDetails.Email = NullToZLS(obj("Email"))
				usrDetails.Fax = NullToZLS(obj("Fax"))
				usrDetails.Telephone = NullToZLS(obj("Telephone"))
				usrDetails.Qualifications = NullToZLS(obj("Qualifications"))
				usrDetails.Specialisms = NullToZLS(obj("Specialisms"))
				usrDetails.CompanyName = NullToZLS(obj("CompanyName"))
				' Only InspectorType "1" or "2" sets a flag; any other value leaves both False.
				' ReportType3 and ReportType4 are never set from the database.
				usrDetails.ReportType1 = (obj("InspectorType").ToString = "1")
				usrDetails.ReportType2 = (obj("InspectorType").ToString = "2")
				usrDetails.ReportType3 = False
				usrDetails.ReportType4 = False
			Else
				'-- User accound not found
				Throw New Exception("User account not found")
			End If
			' The first reader is closed before the second query reuses the same obj variable and
			' connection.
			sql.sqlCloseDR(obj)
			
			'-- Find user account details PI insurance
			ssql = "select top 1 " & vbLf
			ssql &= "[Insurer]," & vbLf
			ssql &= "[PolicyNumber] As [PolicyNo]," & vbLf
			ssql &= "[EffectiveDate]," & vbLf
			ssql &= "[ExpiryDate]," & vbLf
			ssql &= "[Limit]" & vbLf
			ssql &= "from" & vbLf
			ssql &= "[ixbevex.com_lsEPC_9_82].[dbo].[User Accounts PI Insurance]" & vbLf
			ssql &= "where" & vbLf
			ssql &= "[UserID_FK]=" & CStr(userid) & vbLf
			' Sorting by ID descending with TOP 1 picks the most recently inserted policy for the
			' user.
			ssql &= "order by" & vbLf
			ssql &= "[ID] DESC" & vbLf
			
			' As with the first query, a False result throws, so a user without any insurance row
			' can't be loaded at all.
			fResult = sql.sqlOpenDR2(obj, ssql, 1)
			If fResult = True Then
				usrDetails.Insurer = obj("Insurer")
				usrDetails.PolicyNo = obj("PolicyNo")
				usrDetails.EffectiveDate = obj("EffectiveDate")
				usrDetails.ExpiryDate = obj("ExpiryDate")
				usrDetails.Limit = obj("Limit")
			Else
				'-- PI insurance details not found
				Throw New Exception("PI insurance details not found")
			End If
			sql.sqlCloseDR(obj)
			
		Finally
			sql.sqlCloseConnection()
		End Try
		LoadUserDetails = usrDetails
	End Function
	
#End Region
	
#Region "I/O"
	
	Public Function GetApplicationPath() As String
		' This is the process working directory, which can differ from the executable's folder.
		' Callers append folder names straight to it, so it ends with a separator.
		Return Environment.CurrentDirectory.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
	End Function
	
	''' <summary>
	''' Any exception from MkDir is swallowed, so callers get no sign that the folder was not
	''' created.
	''' </summary>
	Public Sub CreateFolder(ByVal strPathName As String)
		Try
			MkDir(strPathName)
		Catch ex As Exception
		End Try
	End Sub
	
	Public Sub DeleteFolder(ByVal strPathName As String)
		Try
			RmDir(strPathName)
		Catch ex As Exception
		End Try
	End Sub
	
	Public Sub CopyFile(ByVal strSourceFileName As String, ByVal strTargetFileName As String)
		' Copy source file to target file; overwrite existing target
		File.Copy(strSourceFileName, strTargetFileName, True)
	End Sub
	
	Public Sub DeleteFile(ByVal strFileName As String)
		Try
			File.Delete(strFileName)
		Catch ex As Exception
		End Try
	End Sub
	
	''' <summary>
	''' File.Move throws if the target already exists, unlike CopyFile, which overwrites.
	''' </summary>
	Public Sub RenameFile(ByVal strOldFileName As String, ByVal strNewFileName As String)
		File.Move(strOldFileName, strNewFileName)
	End Sub
	
	Public Function IsFile(ByVal strFileName As String) As Boolean
		IsFile = File.Exists(strFileName)
	End Function
	
#End Region
	
#Region "dialog selector and property code"
	''' <summary>
	''' Stores the code that GetPropertyCode and GetProjectLabel read later; nothing here validates
	''' it.
	''' </summary>
	Public Sub SetPropertyCode(ByVal lngValue As Long)
		lngPropertyCode = lngValue
	End Sub
	
	Public Function GetPropertyCode() As Long
		GetPropertyCode = lngPropertyCode
	End Function
	
	Public Function GetProjectLabel() As String
		Dim strProjectLabel As String
		' Str puts a leading space before non-negative numbers, and Trim removes it, so 42 gives
		' "pID_42".
		strProjectLabel = "pID_" & Trim(Str(GetPropertyCode()))
		GetProjectLabel = strProjectLabel
	End Function
	
#End Region
	
#Region "message box"
	''' <summary>
	''' All three dialogs share one title, so a title change must be made in each.
	''' </summary>
	Public Sub StopMessage(ByVal strMessage As String)
		MsgBox(strMessage, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Lifespan RdSAP 2009")
	End Sub
	
	Public Sub InfoMessage(ByVal strMessage As String)
		MsgBox(strMessage, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Lifespan RdSAP 2009")
	End Sub
	
	''' <summary>
	''' A YesNo box can only return Yes or No, so one of the two cases always sets the result.
	''' </summary>
	Public Function YesNo(ByVal strMessage As String) As Boolean
		Select Case MsgBox(strMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Lifespan RdSAP 2009")
			Case MsgBoxResult.Yes
				YesNo = True
			Case MsgBoxResult.No
				YesNo = False
		End Select
	End Function
	
	Public Sub UnavailableMessage()
		InfoMessage("Sorry, This Option is Not Available.")
	End Sub
	
#End Region
	
#Region "cursors"
	
	''' <summary>
	''' Sets the cursor through Cursor.Current; callers pass True before long work and False
	''' afterwards.
	''' </summary>
	Public Sub ShowHourglass(ByVal fShow As Boolean)
		If fShow Then
			Windows.Forms.Cursor.Current = Cursors.WaitCursor
		Else
			Windows.Forms.Cursor.Current = Cursors.Default
		End If
	End Sub
	
#End Region
	
#Region "strings"
	
	''' <summary>
	''' InStr with CompareMethod.Text makes the search case-insensitive, so Contains("Abc", "b") is
	''' True.
	''' </summary>
	Public Function Contains(ByVal strSearch As String, ByVal strSought As String) As Boolean
		Contains = InStr(1, strSearch, strSought, CompareMethod.Text) > 0
	End Function
	
	''' <summary>
	''' Looks for strSought inside each element, not for elements inside strSought; it stops at the
	''' first hit. ContainsArray does the same for an ordinary array.
	''' </summary>
	Public Function ContainsPA(ByVal strSought As String, ByVal ParamArray aSearch() As String) As Boolean
		Dim elem As String
		Dim fAnswer As Boolean
		fAnswer = False
		For Each elem In aSearch
			If InStr(1, elem, strSought, CompareMethod.Text) > 0 Then
				fAnswer = True
				Exit For
			End If
		Next elem
		ContainsPA = fAnswer
	End Function
	
	Public Function ContainsArray(ByVal strSought As String, ByVal aSearch() As String) As Boolean
		Dim elem As String
		Dim fAnswer As Boolean
		fAnswer = False
		For Each elem In aSearch
			If InStr(1, elem, strSought, CompareMethod.Text) > 0 Then
				fAnswer = True
				Exit For
			End If
		Next elem
		ContainsArray = fAnswer
	End Function
	
	''' <summary>
	''' Whole-string equality; because of Option Compare Text, EqualsPA("yes", "No", "YES") is True.
	''' </summary>
	Public Function EqualsPA(ByVal strSought As String, ByVal ParamArray aSearch() As String) As Boolean
		Dim elem As String
		Dim fAnswer As Boolean
		fAnswer = False
		For Each elem In aSearch
			If strSought = elem Then
				fAnswer = True
				Exit For
			End If
		Next elem
		EqualsPA = fAnswer
	End Function
	
	Public Function EqualsArray(ByVal strSought As String, ByVal aSearch() As String) As Boolean
		Dim elem As String
		Dim fAnswer As Boolean
		fAnswer = False
		For Each elem In aSearch
			If strSought = elem Then
				fAnswer = True
				Exit For
			End If
		Next elem
		EqualsArray = fAnswer
	End Function
	
	''' <summary>
	''' Tests only the first character's code against the ASCII ranges, 97 to 122 here and 65 to 90
	''' in IsUpper, so accented letters count as neither.
	''' </summary>
	Public Function IsLower(ByVal c As String) As Boolean
		Dim intVal As Integer
		intVal = Asc(c)
		IsLower = (intVal >= 97 And intVal <= 122)
	End Function
	
	Public Function IsUpper(ByVal c As String) As Boolean
		Dim intVal As Integer
		intVal = Asc(c)
		IsUpper = (intVal >= 65 And intVal <= 90)
	End Function
	
	Public Function IsNull(ByVal objValue As Object) As Boolean
		IsNull = (objValue Is Nothing)
	End Function
	
	''' <summary>
	''' strFormatString lists the characters allowed; by default these are digits and a point, so a
	''' minus sign fails unless the caller supplies one.
	''' </summary>
	Public Function IsValidNumber(ByVal strValue As String, Optional ByVal strFormatString As String = Nothing, Optional ByVal fAllowZero As Boolean = False) As Boolean
		Dim intStrLen As Integer
		Dim intCharPos As Integer
		Dim strChar As String
		Dim fAnswer As Boolean
		If strFormatString = Nothing Then strFormatString = "0123456789."
		
		' Perform any pre-parsing
		fAnswer = strValue <> Nothing And strValue <> "0." And strValue <> "0.-" And strValue <> "0-." And strValue <> "." And strValue <> ".-" And strValue <> ".-0" And strValue <> ".0-" And strValue <> "-" And strValue <> "-0" And strValue <> "-0." And strValue <> "-.0" And strValue <> "-"
		' The line above rejects Nothing or empty input and fragments made only of zero, point and
		' minus. A lone "0" is also rejected unless fAllowZero is True.
		If fAnswer = True And fAllowZero = False Then fAnswer = strValue <> "0"
		
		If fAnswer = True Then
			If strValue <> Nothing Then
				intStrLen = Len(strValue)
				' Checks each character only for membership in strFormatString, so "12.5" passes
				' and "12a" fails.
				For intCharPos = 1 To intStrLen
					strChar = Mid(strValue, intCharPos, 1)
					If Not (Contains(strFormatString, strChar)) Then fAnswer = False
				Next intCharPos
			End If
		End If
		
		IsValidNumber = fAnswer
	End Function
	
	''' <summary>
	''' An empty string compares equal to Nothing, so both return False, as does any string longer
	''' than intMaxLength.
	''' </summary>
	Public Function IsValidString(ByVal strValue As String, ByVal intMaxLength As Integer) As Boolean
		Dim fAnswer As Boolean
		fAnswer = True
		If strValue = Nothing Then
			fAnswer = False
		ElseIf Len(strValue) > intMaxLength Then 
			fAnswer = False
		End If
		IsValidString = fAnswer
	End Function
	
	Public Function lsLeft(ByVal strValue As String, ByVal intLength As Integer) As String
		lsLeft = Left(strValue, intLength)
	End Function
	
	Public Function lsRight(ByVal strValue As String, ByVal intLength As Integer) As String
		lsRight = Right(strValue, intLength)
	End Function
	
	''' <summary>
	''' Accepts only the exact shape dd/mm/yyyy with digits and slashes in fixed positions, then
	''' checks the day against the month length and range-checks month and year.
	''' </summary>
	Public Function IsValidDate(ByVal strValue As String) As Boolean
		Dim bGood As Boolean
		Dim intDay As Integer
		Dim intDayMax As Integer
		Dim intMonth As Integer
		Dim intYear As Integer
		
		' lsConservatoryIndex is 10, the length of dd/mm/yyyy.
		bGood = (Len(strValue) = lsConservatoryIndex)
		If bGood = True Then
			If Not Contains("0123456789", Left(strValue, 1)) Or Not Contains("0123456789", Mid(strValue, 2, 1)) Or Mid(strValue, 3, 1) <> "/" Or Not Contains("0123456789", Mid(strValue, 4, 1)) Or Not Contains("0123456789", Mid(strValue, 5, 1)) Or Mid(strValue, 6, 1) <> "/" Or Not Contains("0123456789", Mid(strValue, 7, 1)) Or Not Contains("0123456789", Mid(strValue, 8, 1)) Or Not Contains("0123456789", Mid(strValue, 9, 1)) Or Not Contains("0123456789", Right(strValue, 1)) Then bGood = False
		End If
		If bGood = True Then
			' Reached only once every digit position has been checked, so these CInt calls can't
			' meet non-digits.
			intDay = CInt(Left(strValue, 2))
			intMonth = CInt(Mid(strValue, 4, 2))
			intYear = CInt(Right(strValue, 4))
			
			' Day 29 in month 02 passes only when IsLeapYear accepts the year.
			If intMonth = 2 Then
				If IsLeapYear(intYear) Then
					intDayMax = 29
				Else
					intDayMax = 28
				End If
			ElseIf intMonth = 4 Or intMonth = 6 Or intMonth = 9 Or intMonth = lsBlockIndex Then 
				intDayMax = 30
			Else
				intDayMax = 31
			End If
			If intDay < 1 Or intDay > intDayMax Then bGood = False
			If intMonth < 1 Or intMonth > lsMainHeatingIndex Then bGood = False
			' Years outside 2007 to 2027 inclusive are rejected even when the date itself exists.
			If intYear < 2007 Or intYear > 2027 Then bGood = False
		End If
		
		IsValidDate = bGood
	End Function
	
	''' <summary>
	''' Gregorian rule, tested in order: 2000 is a leap year (divisible by 400), 1900 is not
	''' (divisible by 100), 2024 is (divisible by 4).
	''' </summary>
	Public Function IsLeapYear(ByVal intYear As Integer) As Boolean
		If intYear Mod 400 = 0 Then
			IsLeapYear = True
		ElseIf intYear Mod 100 = 0 Then 
			IsLeapYear = False
		ElseIf intYear Mod 4 = 0 Then 
			IsLeapYear = True
		Else
			IsLeapYear = False
		End If
	End Function
	
#End Region
	
#Region "conversions and rounding"
	
	''' <summary>
	''' DBNull, Nothing, and values equal to Nothing under late-bound comparison, such as an empty
	''' string, all return intDefaultValue.
	''' </summary>
	Public Function NullToInt(ByVal objValue As Object, Optional ByVal intDefaultValue As Integer = 0) As Integer
		If IsDBNull(objValue) Then
			NullToInt = intDefaultValue
		ElseIf IsNull(objValue) Then 
			NullToInt = intDefaultValue
		ElseIf objValue = Nothing Then 
			NullToInt = intDefaultValue
		Else
			' Val reads the leading numeric part ("12abc" gives 12), and CInt rounds half to even,
			' so "2.5" gives 2 and "3.5" gives 4.
			NullToInt = CInt(Val(objValue))
		End If
	End Function
	
	Public Function NullToLong(ByVal objValue As Object, Optional ByVal lngDefaultValue As Long = 0) As Long
		If IsDBNull(objValue) Then
			NullToLong = lngDefaultValue
		ElseIf IsNull(objValue) Then 
			NullToLong = lngDefaultValue
		ElseIf objValue = Nothing Then 
			NullToLong = lngDefaultValue
		Else
			NullToLong = CLng(Val(objValue))
		End If
	End Function
	
	Public Function NullToDouble(ByVal objValue As Object, Optional ByVal dblDefaultValue As Double = 0) As Double
		If IsDBNull(objValue) Then
			NullToDouble = dblDefaultValue
		ElseIf IsNull(objValue) Then 
			NullToDouble = dblDefaultValue
		ElseIf objValue = Nothing Then 
			NullToDouble = dblDefaultValue
		Else
			NullToDouble = Val(objValue)
		End If
	End Function
	
	''' <summary>
	''' For DBNull or Nothing it returns strDefaultValue, which is Nothing unless the caller passes
	''' one. An empty string is returned as an empty string.
	''' </summary>
	Public Function NullToZLS(ByVal objValue As Object, Optional ByVal strDefaultValue As String = Nothing) As String
		If IsDBNull(objValue) Then
			NullToZLS = strDefaultValue
		ElseIf IsNull(objValue) Then 
			NullToZLS = strDefaultValue
		Else
			NullToZLS = CStr(objValue)
		End If
	End Function
	
	''' <summary>
	''' CBool accepts numbers (non-zero is True) and the strings "True" and "False"; other text
	''' throws.
	''' </summary>
	Public Function NullToBoolean(ByVal objValue As Object) As Boolean
		If IsDBNull(objValue) Then
			NullToBoolean = False
		ElseIf IsNull(objValue) Then 
			NullToBoolean = False
		ElseIf objValue = Nothing Then 
			NullToBoolean = False
		Else
			NullToBoolean = CBool(objValue)
		End If
	End Function
	
	''' <summary>
	''' Returns the value unchanged unless it is DBNull, in which case the integer 0 is returned.
	''' </summary>
	Public Function NullToDate(ByVal objValue As Object) As Object
		If Not (IsDBNull(objValue)) Then
			NullToDate = objValue
		ElseIf IsNull(objValue) Then 
			NullToDate = objValue
		Else
			NullToDate = 0
		End If
	End Function
	
	Public Function BooleanToInt(ByVal fValue As Boolean) As Integer
		If fValue Then
			BooleanToInt = 1
		Else
			BooleanToInt = 0
		End If
	End Function
	
	''' <summary>
	''' Only positive values are True, so -1 gives False.
	''' </summary>
	Public Function IntToBoolean(ByVal intValue As Integer) As Boolean
		IntToBoolean = (intValue > 0)
	End Function
	
	''' <summary>
	''' Returns "Yes" or Nothing, never "No"; use BooleanToYesNo when a visible "No" is needed.
	''' </summary>
	Public Function BooleanToString(ByVal fValue As Boolean) As String
		If fValue Then
			BooleanToString = "Yes"
		Else
			BooleanToString = Nothing
		End If
	End Function
	
	Public Function BooleanToYesNo(ByVal fValue As Boolean) As String
		If fValue Then
			BooleanToYesNo = "Yes"
		Else
			BooleanToYesNo = "No"
		End If
	End Function
	
	Public Function BooleanToTrueFalse(ByVal fValue As Boolean) As String
		If fValue Then
			BooleanToTrueFalse = "true"
		Else
			BooleanToTrueFalse = "false"
		End If
	End Function
	
	''' <summary>
	''' Because of Option Compare Text, "yes" and "YES" also give True; anything else, including
	''' "True", gives False.
	''' </summary>
	Public Function StringToBoolean(ByVal strValue As String) As Boolean
		StringToBoolean = (strValue = "Yes")
	End Function
	
	''' <summary>
	''' Format with "Short Date" follows the current culture, and the slashes then become dashes, so
	''' dd/mm/yyyy becomes dd-mm-yyyy. Nothing input returns Nothing.
	''' </summary>
	Public Function DateToString(ByVal varDate As Object) As String
		If Not (IsNull(varDate)) Then
			DateToString = Format(varDate, "Short Date")
			DateToString = Replace(DateToString, "/", "-")
		Else
			DateToString = Nothing
		End If
	End Function
	
	''' <summary>
	''' Upper-cases the first character and lower-cases the rest, so "hELLO" gives "Hello". Empty or
	''' Nothing input returns Nothing.
	''' </summary>
	Public Function ProperCase(ByVal strValue As String) As String
		Dim strLeft As String
		Dim strRight As String
		Dim strResult As String
		strLeft = Nothing
		strRight = Nothing
		strResult = Nothing
		If Len(strValue) >= 1 Then
			strLeft = Left(strValue, 1)
			strLeft = strLeft.ToUpper
			If Len(strValue) >= 2 Then
				strRight = Right(strValue, Len(strValue) - 1)
				strRight = strRight.ToLower
			End If
			strResult = strLeft & strRight
		End If
		ProperCase = strResult
	End Function
	
	''' <summary>
	''' Handles a zero total without dividing: a positive part of zero total gives 100, and zero
	''' over zero gives 0. Negative inputs match no branch and return 0. For example, 50 of 200
	''' gives 25.
	''' </summary>
	Public Function Percentage(ByVal dblFindPercentageFor As Double, ByVal dblTotal As Double) As Double
		If dblFindPercentageFor > 0 And dblTotal > 0 Then
			Percentage = dblFindPercentageFor / dblTotal * 100
		ElseIf dblFindPercentageFor > 0 And dblTotal = 0 Then 
			Percentage = 100
		ElseIf dblFindPercentageFor = 0 And dblTotal > 0 Then 
			Percentage = 0
		ElseIf dblFindPercentageFor = 0 And dblTotal = 0 Then 
			Percentage = 0
		End If
	End Function
	
	''' <summary>
	''' Math.Log(2.718282) is very close to 1, so the result stays within a tiny fraction of
	''' Math.Log(dblValue).
	''' </summary>
	Public Function LN(ByVal dblValue As Double) As Double
		LN = Math.Log(dblValue) / Math.Log(2.718282)
	End Function
	
	''' <summary>
	''' Seeds with the first element and compares the rest as Double, so mixed numeric types and
	''' numeric strings both work. An empty argument list throws on aValues(0).
	''' </summary>
	Public Function Minimum(ByVal ParamArray aValues() As Object) As Double
		Dim dblMin As Double
		Dim idx As Integer
		Dim intUBound As Integer
		
		intUBound = UBound((aValues))
		dblMin = aValues(0)
		
		For idx = 1 To intUBound
			If CDbl(aValues(idx)) < dblMin Then
				dblMin = aValues(idx)
			End If
		Next idx
		
		Return dblMin
	End Function
	
	Public Function aMinimum(ByVal aValues() As Double) As Double
		Dim dblMin As Double
		Dim idx As Integer
		Dim intUBound As Integer
		
		intUBound = UBound((aValues))
		dblMin = aValues(0)
		
		For idx = 1 To intUBound
			If aValues(idx) < dblMin Then
				dblMin = aValues(idx)
			End If
		Next idx
		
		Return dblMin
	End Function
	
	Public Function MinimumExcludeZero(ByVal ParamArray aValues() As Object) As Double
		Dim dblMin As Double
		Dim idx As Integer
		Dim intUBound As Integer
		
		intUBound = UBound((aValues))
		' A zero seed is replaced by the first non-zero value, so (0, 5, 3) gives 3 as (5,
		' 0, 3) does.
		dblMin = aValues(0)
		
		' If every value is zero the result stays 0; otherwise zeros are skipped, so (0, 0, 4, 2)
		' gives 2.
		For idx = 1 To intUBound
			If CDbl(aValues(idx)) <> 0 And (dblMin = 0 Or CDbl(aValues(idx)) < dblMin) Then
				dblMin = aValues(idx)
			End If
		Next idx
		
		MinimumExcludeZero = dblMin
	End Function
	
	Public Function Maximum(ByVal ParamArray aValues() As Object) As Double
		Dim dblMax As Double
		Dim idx As Integer
		Dim intUBound As Integer
		
		intUBound = UBound((aValues))
		dblMax = aValues(0)
		
		For idx = 1 To intUBound
			If CDbl(aValues(idx)) > dblMax Then
				dblMax = aValues(idx)
			End If
		Next idx
		
		Return dblMax
	End Function
	
	''' <summary>
	''' Like Maximum but typed for Double arrays; a zero-length array throws on aValues(0).
	''' </summary>
	Public Function aMaximum(ByVal aValues() As Double) As Double
		Dim dblMax As Double
		Dim idx As Integer
		Dim intUBound As Integer
		
		intUBound = UBound((aValues))
		dblMax = aValues(0)
		
		For idx = 1 To intUBound
			If aValues(idx) > dblMax Then
				dblMax = aValues(idx)
			End If
		Next idx
		
		Return dblMax
	End Function
	
	''' <summary>
	''' UBound of a zero-length array is -1, so the loop does not run and the sum is 0.
	''' </summary>
	Public Function aSum(ByVal aValues() As Double) As Double
		Dim idx As Integer
		Dim intUBound As Integer
		Dim dblSum As Double
		
		intUBound = UBound((aValues))
		dblSum = 0
		
		For idx = 0 To intUBound
			dblSum = dblSum + aValues(idx)
		Next idx
		
		Return dblSum
	End Function
	
	Public Function Between(ByVal dblValue As Double, ByVal dblMin As Double, ByVal dblMax As Double) As Boolean
		Between = (dblValue >= dblMin And dblValue <= dblMax)
	End Function
	
	''' <summary>
	''' Math.Round defaults to half-to-even, so 2.5 gives 2 and 3.5 gives 4.
	''' </summary>
	Public Function lsRound(ByVal dblValue As Double, Optional ByVal intDigits As Integer = 0) As Double
		lsRound = Math.Round(dblValue, intDigits)
	End Function
	
	''' <summary>
	''' Rounds only midpoints away from zero: 2.5 gives 3 and -2.5 gives -3, but 2.4 still gives 2.
	''' </summary>
	Public Function RoundUp(ByVal dblValue As Double, Optional ByVal intDigits As Integer = 0) As Double
		RoundUp = Math.Round(dblValue, intDigits, MidpointRounding.AwayFromZero)
	End Function
	
	''' <summary>
	''' Double division, so 0 gives positive infinity instead of an exception.
	''' </summary>
	Public Function Reciprocal(ByVal dblValue As Double) As Double
		Reciprocal = 1 / dblValue
	End Function
	
	''' <summary>
	''' Int rounds down, so negative inputs give a positive fraction: -2.3 gives 0.7.
	''' </summary>
	Public Function DecimalPart(ByVal dblValue As Double) As Double
		DecimalPart = dblValue - Int(dblValue)
	End Function
	
#End Region
	
#Region "hygiene"
	
	''' <summary>
	''' Uses the case-insensitive Contains with the digit string as the haystack and the first
	''' character as the needle.
	''' </summary>
	Public Function FirstCharIsNumber(ByVal strValue As String) As Boolean
		FirstCharIsNumber = Contains("0123456789", lsLeft(strValue, 1))
	End Function
	
	Public Function ContainsNumber(ByVal strValue As String) As Boolean
		ContainsNumber = Contains(strValue, "0") Or Contains(strValue, "1") Or Contains(strValue, "2") Or Contains(strValue, "3") Or Contains(strValue, "4") Or Contains(strValue, "5") Or Contains(strValue, "6") Or Contains(strValue, "7") Or Contains(strValue, "8") Or Contains(strValue, "9")
	End Function
	
	''' <summary>
	''' Matches the substrings anywhere and in any case, so "Prepared" and "Compost" both count.
	''' </summary>
	Public Function ContainsReservedWord(ByVal strValue As String) As Boolean
		ContainsReservedWord = Contains(strValue, "pre") Or Contains(strValue, "post")
	End Function
	
	''' <summary>
	''' True when the text has any digit or either reserved substring, so both "Room2" and "post"
	''' return True.
	''' </summary>
	Public Function HasReservedWord(ByVal strValue As String) As Boolean
		HasReservedWord = ContainsNumber(strValue) Or ContainsReservedWord(strValue)
	End Function
	
#End Region
	
#Region "start process"
	
	''' <summary>
	''' strArgs may be Nothing, which starts the file with no arguments.
	''' </summary>
	Public Sub StartProcess(ByVal strFileName As String, Optional ByVal strArgs As String = Nothing)
		Dim prc As New ProcessStartInfo
		prc.FileName = strFileName
		prc.Arguments = strArgs
		Process.Start(prc)
	End Sub
	
#End Region
	
#Region "download"
	
	''' <summary>
	''' Copies a remote text resource to a local file line by line and returns True only if no
	''' exception occurs. Reading by line rewrites the line endings with WriteLine.
	''' </summary>
	Public Function DownloadTextFile(ByVal strURL As String, ByVal strDestinationFileName As String) As Boolean
		Dim fAnswer As Boolean
		Dim request As WebRequest = Nothing
		Dim response As WebResponse = Nothing
		Dim dataStream As IO.Stream = Nothing
		Dim reader As System.IO.StreamReader = Nothing
		Dim writer As System.IO.StreamWriter = Nothing
		Dim strBuffer As String
		Dim fMore As Boolean
		
		fAnswer = False
		fMore = True
		Try
			request = WebRequest.Create(strURL)
			' Timeout is in milliseconds, so 10000 allows ten seconds for the response; a Nothing
			' proxy sends the request directly.
			request.Timeout = 10000
			request.Proxy = Nothing
			response = request.GetResponse()
			dataStream = response.GetResponseStream()
			If Not IsNull(dataStream) Then
				fAnswer = True
				writer = File.CreateText(strDestinationFileName)
				reader = New StreamReader(dataStream)
				' ReadLine returns Nothing at the end of the stream, which ends the loop.
				Do While fMore = True
					strBuffer = reader.ReadLine()
					If strBuffer IsNot Nothing Then
						writer.WriteLine(strBuffer)
					Else
						fMore = False
					End If
				Loop
			End If
		Catch ex As Exception
			' Any failure, including a timeout or a write error after fAnswer was set True, turns
			' the result back to False.
			fAnswer = False
		Finally
			If Not IsNull(writer) Then
				writer.Flush()
				writer.Close()
			End If
			If Not IsNull(reader) Then reader.Close()
			If Not IsNull(dataStream) Then dataStream.Close()
			If Not IsNull(response) Then response.Close()
		End Try
		DownloadTextFile = fAnswer
	End Function
	
#End Region
	
#Region "common functions"
	
	''' <summary>
	''' Note the order: the reduction is the part and total emissions are the whole. Emissions 200
	''' and reduction 50 give " (25.00%)", with N2 following the current culture's separators.
	''' </summary>
	Public Function GetCO2Percentage(ByVal dblCO2emissions As Double, ByVal dblCO2reduction As Double) As String
		GetCO2Percentage = " (" & Percentage(dblCO2reduction, dblCO2emissions).ToString("N2") & "%)"
	End Function
	
	Public Function GetCostPercentage(ByVal dblEnergyCost As Double, ByVal dblCostSaving As Double) As String
		GetCostPercentage = " (" & Percentage(dblCostSaving, dblEnergyCost).ToString("N2") & "%)"
	End Function
	
#End Region
	
End Class
