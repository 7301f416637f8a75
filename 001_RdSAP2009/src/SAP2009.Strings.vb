Option Compare Text

Partial Public Module SAP2009
    ' The text test of SAP2009General, for the module's own calls.
    Private Function Contains(ByVal strSearch As String, ByVal strSought As String) As Boolean
        Return InStr(1, strSearch, strSought, CompareMethod.Text) > 0
    End Function
End Module
