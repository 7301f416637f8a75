Option Compare Text
Option Explicit On

Imports System.IO

Public Class RdSAP2009EPC
    Public Sub New(ByVal objRHI As SAP2009Calculations.SAP2009HeatDemand, ByVal objIM As SAP2009Calculations.SAP2009Improvements, ByVal objEnergyUse As SAP2009Calculations.SAP2009EnergyUse, ByVal objBanding As SAP2009Calculations.SAP2009EnergyBanding, ByVal objRec As SAP2009Outputs.SAP2009Recommendations, ByVal objProject As SAP2009Calculations.SAP2009Project, ByVal objUD As SAP2009General.UserDetails, ByVal objSD As SAP2009General.SchemeDetails, ByVal objRdData As RdSAP2009Data, ByVal objCalc As SAP2009Calculations.a, ByVal objData As SAP2009Calculations.SAP2009Data, ByVal AddendaItemText() As String, ByVal strRRN As String, ByVal strRPDText As String)
    End Sub
    Public Function GenerateReport() As MemoryStream
        Return New MemoryStream
    End Function
End Class
