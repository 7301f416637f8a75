Option Compare Text
Option Explicit On

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    Public Function CalculateRDSAP2009(ByRef objRdData As RdSAP2009Data, ByRef objData As SAP2009Data, ByRef objCalc As a, ByVal intCalculationType As sapCalculationType, ByVal fShowErrorMessage As Boolean, ByVal dblSolarVolume As Double, ByVal strWaterHeatingFuel As String) As Boolean
        ErrorMessage = "RdSAP conversion not written yet"
        Return False
    End Function

    Public Function RDCalculateImprovementMeasures(ByVal RE_Normal As RdSAP2009Data, ByVal Calculations_Normal As a, ByRef RE_Enhanced As RdSAP2009Data, ByRef Energy_Enhanced As SAP2009Data, ByRef Calculations_Enhanced As a, ByRef IM As SAP2009Improvements, ByRef EnergyUse As SAP2009EnergyUse, ByVal intCalculationType As sapCalculationType, ByVal fShowErrorMessage As Boolean) As Boolean
        ErrorMessage = "Improvement measures not written yet"
        Return False
    End Function

End Class
