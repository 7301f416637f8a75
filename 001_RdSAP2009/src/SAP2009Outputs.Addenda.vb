Option Compare Text

Imports System
Imports System.Math

Partial Public Class SAP2009Outputs
    Inherits RdSAP2009.SAP2009Calculations

    ''' <summary>
    ''' Returns the Circumstance text from the ED_Addenda row whose Code matches the given integer,
    ''' by filling the shared table, field and criteria members and passing them to sqlFindField.
    ''' </summary>
    Private Function GetAddenda(ByVal intCode As Integer) As String
        ' Stays Nothing unless the lookup finds a matching row.
        GetAddenda = Nothing
        strTableName = "ED_Addenda"
        strFieldName = "Circumstance"
        ' CStr writes the code as a bare number, so a code of 7 gives the criteria "Code = 7".
        strCriteria = "Code = " & CStr(intCode)
        If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then GetAddenda = NullToZLS(objResult, Nothing)
    End Function

End Class
