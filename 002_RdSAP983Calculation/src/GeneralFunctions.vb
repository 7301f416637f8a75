' Holds stateless helpers for message boxes, null-to-default conversion, validating strings,
' numbers and dates, boolean/text conversion, and numeric minimum, maximum and percentage. Option
' Compare Text makes every = and <> string comparison here case-insensitive, which affects
' EqualsPA, StringToBoolean and the literal checks in IsValidNumber. The helpers call each other
' only in a few places: IsValidNumber and IsValidDate use Contains, IsValidDate uses IsLeapYear,
' and NullToDate and DateToString use IsNull.
Option Compare Text
Imports System.Data.SqlClient

Public Class GeneralFunctions
    Const lsDefaultItem As String = "(Not Selected)"

    Public Sub StopMessage(ByVal strMessage)
        MsgBox(strMessage, vbOKOnly + vbCritical, "Lifespan SAP 2005")

    End Sub
    Public Sub InfoMessage(ByVal strMessage)
        MsgBox(strMessage, vbOKOnly + vbInformation, "Lifespan SAP 2005")

    End Sub
    Public Function YesNo(ByVal strMessage As String) As Boolean
        Dim fResult As Boolean = True
        Dim intAnswer As Integer

        ' The default True stands for any answer other than Yes or No.
        intAnswer = MsgBox(strMessage, vbYesNo + vbQuestion, "Lifespan SAP 2005")
        If intAnswer = vbYes Then
            fResult = True
        ElseIf intAnswer = vbNo Then
            fResult = False
        End If
        Return fResult
    End Function
    Public Function Contains(ByVal strSearch As String, ByVal strSought As String) As Boolean
        ' InStr returns a 1-based position, or 0 when the text is not found. It returns the start
        ' position for an empty strSought, so Contains(x, "") is True.
        Return InStr(1, strSearch, strSought, CompareMethod.Text) > 0

    End Function
    ''' <summary>
    ''' With text comparison, EqualsPA("yes", "No", "YES") is True. An empty list gives False.
    ''' </summary>
    Public Function EqualsPA(ByVal strSought As String, ByVal ParamArray aSearch() As String) As Boolean
        Dim fResult As Boolean = False
        Dim strSoughtElement As String

        For Each strSoughtElement In aSearch
            If strSought = strSoughtElement Then
                fResult = True
                Exit For
            End If
        Next

        Return fResult

    End Function
    Public Function IsLower(ByVal c As String) As Boolean
        Dim intASCII As Integer

        ' Only the first character is examined, and Asc throws on an empty string.
        intASCII = Asc(c)
        Return intASCII >= Asc("a") And intASCII <= Asc("z")
    End Function
    Public Function IsUpper(ByVal c As String) As Boolean
        Dim intASCII As Integer

        intASCII = Asc(c)
        Return intASCII >= Asc("A") And intASCII <= Asc("Z")
    End Function
    Public Function IsNull(ByVal objValue As Object) As Boolean
        Return (objValue Is Nothing)

    End Function
    Public Function NullToInt(ByVal objValue As Object) As Integer
        If objValue Is Nothing Then
            Return 0
        Else
            ' Val parses the leading numeric part, so "12abc" gives 12 and "abc" gives 0. The
            ' Double is then rounded to Integer, so "2.5" gives 2 by banker's rounding.
            Return Val(objValue)
        End If
    End Function
    Public Function NullToLong(ByVal objValue As Object) As Long
        If objValue Is Nothing Then
            Return 0
        Else
            Return Val(objValue)
        End If
    End Function
    Public Function NullToDouble(ByVal objValue As Object) As Double
        If objValue Is Nothing Then
            Return 0
        Else
            Return Val(objValue)
        End If
    End Function
    Public Function IsValidNumber(ByVal strValue As String, Optional ByVal strFormatString As String = Nothing, Optional ByVal fAllowZero As Boolean = False) As Boolean
        Dim strSingleChar As String
        Dim fOK As Boolean
        Dim intIndex As Integer
        Dim intLength As Integer
        Dim intMaxLength As Integer


        If strFormatString = Nothing Then
            strFormatString = "0123456789."
        End If

        ' In VB an empty string equals Nothing, so both null and "" fail here. The listed literals
        ' are lone signs, points and zero forms that contain no real digit value.
        fOK = (strValue <> Nothing) And strValue <> "0." And strValue <> "0.-" And strValue <> "0-." And strValue <> "." And strValue <> ".-" And strValue <> ".-0" And strValue <> ".0-" And strValue <> "-" And strValue <> "-0" And strValue <> "-0." And strValue <> "-.0" And strValue <> "-"

        If fOK And Not fAllowZero Then
            ' Only the exact text "0" is excluded, so "0.5" still passes.
            fOK = strValue <> "0"
        End If

        If fOK Then

            If strValue <> Nothing Then
                intLength = Len(strValue)
                For intIndex = 1 To intLength
                    strSingleChar = Mid(strValue, intIndex, 1)
                    ' Each character must appear in the allowed set. With the default set a minus
                    ' sign fails, so "-3" is rejected, while "12.5" passes.
                    If Not Contains(strFormatString, strSingleChar) Then
                        fOK = False
                    End If
                Next
            End If
        End If

        Return fOK
    End Function

    Public Function IsValidString(ByVal strValue As String, ByVal intMaxLength As Integer) As Boolean
        Dim fOK As Boolean = True

        ' Null and empty both fail, and a length equal to intMaxLength passes.
        If strValue = Nothing Then
            fOK = False
        ElseIf Len(strValue) > intMaxLength Then
            fOK = False
        End If

        Return fOK

    End Function
    Public Function IsValidDate(ByVal strValue As String) As Boolean
        Dim fOK As Boolean

        Dim intDays As Integer
        Dim intMonth As Integer
        Dim intYear As Integer
        Dim intMaxDays As Integer

        fOK = (Len(strValue) = 10)

        If fOK Then
            ' Requires the exact shape dd/mm/yyyy, with a digit in every position except the two
            ' slashes.
            If Not Contains("0123456789", Left(strValue, 1)) Or Not Contains("0123456789", Mid(strValue, 2, 1)) Or Mid(strValue, 3, 1) <> "/" Or Not Contains("0123456789", Mid(strValue, 4, 1)) Or Not Contains("0123456789", Mid(strValue, 5, 1)) Or Mid(strValue, 6, 1) <> "/" Or Not Contains("0123456789", Mid(strValue, 7, 1)) Or Not Contains("0123456789", Mid(strValue, 8, 1)) Or Not Contains("0123456789", Mid(strValue, 9, 1)) Or Not Contains("0123456789", Right(strValue, 1)) Then
                fOK = False
            End If
        End If

        If fOK Then
            intDays = Val(Left(strValue, 2))
            intMonth = Val(Mid(strValue, 4, 2))
            intYear = Val(Right(strValue, 4))

            ' The day limit is worked out before the month is checked. A month such as 13
            ' therefore gets a 31-day limit but is still rejected below.
            If intMonth = 2 Then
                If IsLeapYear(intYear) Then
                    intMaxDays = 29
                Else
                    intMaxDays = 28
                End If

            ElseIf intMonth = 4 Or intMonth = 6 Or intMonth = 9 Or intMonth = 11 Then
                intMaxDays = 30
            Else
                intMaxDays = 31
            End If

            If intDays < 1 Or intDays > intMaxDays Then
                fOK = False
            End If

            If intMonth < 1 Or intMonth > 12 Then
                fOK = False
            End If

            ' Only years from 2007 to 2027 inclusive are accepted.
            If intYear < 2007 Or intYear > 2027 Then
                fOK = False
            End If
        End If

        Return fOK
    End Function
    ''' <summary>
    ''' Uses the Gregorian rule: 2000 is a leap year, 1900 is not, and 2024 is.
    ''' </summary>
    Public Function IsLeapYear(ByVal intYear As Integer) As Boolean
        If (intYear Mod 400) = 0 Then
            Return True
        ElseIf (intYear Mod 100) = 0 Then
            Return False
        ElseIf (intYear Mod 4) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function NullToZLS(ByVal objValue As Object) As String
        If objValue Is Nothing Then
            ' A Nothing result compares equal to "" in VB string comparisons.
            Return Nothing
        Else
            Return CStr(objValue)
        End If

    End Function
    Public Function NullToBoolean(ByVal objValue As Object) As Boolean
        If objValue Is Nothing Then
            Return False
        Else
            Return CBool(objValue)
        End If

    End Function
    ''' <summary>
    ''' No return type is declared, so the result is Object: the value unchanged, or the integer 0
    ''' when it is null.
    ''' </summary>
    Public Function NullToDate(ByVal var As Object)
        If Not IsNull(var) Then
            Return var
        Else
            Return 0
        End If
    End Function
    Public Function BooleanToInt(ByVal fValue As Boolean) As Integer
        If fValue Then
            Return 1
        Else
            Return 0
        End If
    End Function
    Public Function IntToBoolean(ByVal intValue As Integer) As Boolean
        ' Only positive values map to True, so -1 gives False.
        Return (intValue > 0)

    End Function
    Public Function BooleanToString(ByVal fValue As Boolean) As String
        If fValue Then
            Return "Yes"
        Else
            ' False maps to Nothing rather than "No". StringToBoolean turns anything other than
            ' "Yes", in any case, back into False.
            Return Nothing
        End If

    End Function
    Public Function BooleanToYesNo(ByVal fValue As Boolean) As String
        If fValue Then
            Return "Yes"
        Else
            Return "No"
        End If

    End Function
    Public Function StringToBoolean(strValue As String) As Boolean
        Return strValue = "Yes"

    End Function
    Public Function DateToString(varDate As Object) As String
        Dim strDate As String

        If Not IsNull(varDate) Then
            ' The "Short Date" pattern follows the current culture. The slash replacement turns
            ' dd/MM/yyyy output into dd-MM-yyyy.
            strDate = Format(varDate, "Short Date")
            strDate = Replace(strDate, "/", "-")
        Else
            strDate = Nothing
        End If

        Return strDate
    End Function
    Public Function ProperCase(strValue As String) As String
        Dim strFirst As String
        Dim strRemaining As String
        Dim strResult As String

        strFirst = Left(strValue, 1)
        strFirst = strFirst.ToUpper

        ' An empty strValue makes the length -1, which Right rejects with an exception. Only the
        ' first character is raised, so "hELLO wORLD" becomes "Hello world".
        strRemaining = Right(strValue, Len(strValue) - 1)
        strRemaining = strRemaining.ToLower

        strResult = strFirst & strRemaining

        Return strResult
    End Function
    Public Sub ShowHourglass(ByVal fShow As Boolean)
        ''this method is no longer used
    End Sub
    Public Function Percentage(dblFindPercentageFor As Double, dblTotal As Double) As Double
        Dim dblResult As Double

        ' For example, 5 of 20 gives 25, and a positive value over a zero total gives 100.
        ' Negative inputs match no branch and return 0.
        If dblFindPercentageFor > 0 And dblTotal > 0 Then
            dblResult = (dblFindPercentageFor / dblTotal) * 100
        ElseIf dblFindPercentageFor > 0 And dblTotal = 0 Then
            dblResult = 100
        ElseIf dblFindPercentageFor = 0 And dblTotal > 0 Then
            dblResult = 0
        ElseIf dblFindPercentageFor = 0 And dblTotal = 0 Then
            dblResult = 0
        End If

        Return dblResult
    End Function
    Public Function LN(ByVal dblValue As Double)
        ' Math.Log is already the natural log. Dividing by Math.Log(2.718282), which is very close
        ' to 1, changes the result only marginally. The result type is Object.
        Return Math.Log(dblValue) / Math.Log(2.718282)

    End Function
    Public Function Minimum(ByVal ParamArray aValues() As Object) As Double
        Dim intItem As Integer
        Dim intSize As Integer
        Dim dblMinimum As Double

        ' Needs at least one argument, because aValues(0) is read unconditionally. The comparison
        ' is late-bound on Object, so Minimum(4, 2, 9) gives 2.
        intSize = UBound(aValues)
        dblMinimum = aValues(0)
        For intItem = 1 To intSize
            If aValues(intItem) < dblMinimum Then dblMinimum = aValues(intItem)
        Next
        Return dblMinimum

    End Function
    ''' <summary>
    ''' A zero seed is replaced by the first non-zero value, so (0, 5, 3) gives 3 as (5, 0, 3)
    ''' does; only all zeros give 0.
    ''' </summary>
    Public Function MinimumExcludeZero(ByVal ParamArray aValues() As Object) As Double
        Dim intItem As Integer
        Dim intSize As Integer
        Dim dblMinimum As Double

        intSize = UBound(aValues)
        dblMinimum = aValues(0)
        For intItem = 1 To intSize
            ' Negative values are non-zero, so they take part like any other value.
            If aValues(intItem) <> 0 And (dblMinimum = 0 Or aValues(intItem) < dblMinimum) Then dblMinimum = aValues(intItem)
        Next
        Return dblMinimum

    End Function
    Public Function Maximum(ByVal ParamArray aValues() As Object) As Double
        Dim intItem As Integer
        Dim intSize As Integer
        Dim dblMaximum As Double

        intSize = UBound(aValues)
        ' Mirrors Minimum: at least one argument is needed, and Maximum(4, 2, 9) gives 9.
        dblMaximum = aValues(0)
        For intItem = 1 To intSize
            If aValues(intItem) > dblMaximum Then dblMaximum = aValues(intItem)
        Next
        Return dblMaximum

    End Function
    Public Sub DebugPrint(ByVal strValue As String)
        ' Debug.Print is compiled only into builds that define DEBUG, so release builds produce no
        ' output.
        Debug.Print(strValue)

    End Sub
End Class
