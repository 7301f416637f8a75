Option Compare Text
Option Explicit On

Partial Public Class SAP2009Calculations

    Public Function CalculateSAP2009(ByRef objData As SAP2009Data, ByRef objCalc As a, ByVal intCalculationType As sapCalculationType, ByVal fShowErrorMessage As Boolean) As Boolean
        ErrorMessage = "SAP 2009 worksheet not written yet"
        Return False
    End Function

End Class
