Imports System.Data.SqlClient

' 001's small helpers as the RdSAP 2009 screens join them (FormRdSAP2009_Modify, the CiHA form and
' charts), and the saved measures as the edit form and the batch re-read and update them, on the
' shipped schema (ShippedDatabase).
Public Class RdSAPUtilityJobTests
    Implements IClassFixture(Of ShippedDatabase)

    Public Sub New(db As ShippedDatabase)
    End Sub

    ' The CiHA charts label a saving with its share of the current figure, and colour a
    ' bar by that share (FormRdSAP2009_ALTAZO_Charts).
    <Fact>
    Public Sub ChartLabelsShowTheSavingsShareOfTheCurrentFigure()
        Dim general As New SAP2009General
        Assert.Equal({" (25.00%)", " (12.50%)", "3"}, {general.GetCO2Percentage(4, 1), general.GetCostPercentage(800, 100), CStr(general.Percentage(30, 1000))})
    End Sub

    ' The saved measures are read back and, once the survey is rated again, updated
    ' with the SET list (FormRdSAP2009_Modify.FormEventsAndSaving, FormRdSAP2009Calculate).
    <Fact>
    Public Sub SavedMeasuresAreReadAndUpdatedWithTheSetList()
        Dim calc As New RdSAP2009Calculations
        Dim ims As New List(Of SAP2009Calculations.SAP2009Improvements)
        For Each fGasSemi As Boolean In {True, False}
            Dim re = RdSAP2009DatabaseTests.Dwelling(fGasSemi), reI As RdSAP2009Data = Nothing
            Dim fe As SAP2009Calculations.SAP2009Data = Nothing, feI As SAP2009Calculations.SAP2009Data = Nothing
            Dim c As SAP2009Calculations.SAP2009Calc = Nothing, cI As SAP2009Calculations.SAP2009Calc = Nothing
            Dim im As New SAP2009Calculations.SAP2009Improvements, eu As New SAP2009Calculations.SAP2009EnergyUse
            calc.CalculateRDSAP2009_Initialise2()
            Assert.True(calc.CalculateRDSAP2009(re, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            Assert.True(calc.RDCalculateImprovementMeasures(re, c, reI, feI, cI, im, eu, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            im.PropertyCode = 2009312
            ims.Add(im)
        Next
        Dim saved As New SAP2009Calculations.SAP2009Improvements, back As New SAP2009Calculations.SAP2009Improvements
        Dim dr As SqlDataReader = Nothing
        calc.sqlOpenConnection()
        Assert.True(calc.sqlExecuteCommand("insert into [P_Improvements_RDSAP] (" & calc.FormatReducedImprovementFieldNames() & ") values (" & calc.FormatReducedImprovementFieldValues(ims(0)) & ")"))
        Assert.True(calc.sqlOpenDR(dr, "P_Improvements_RDSAP", Nothing, "PropertyCode = 2009312"))
        calc.ReadReducedEnergyImprovementMeasures(dr, saved)
        calc.sqlCloseDR(dr)
        Assert.True(calc.sqlExecuteCommand("update [P_Improvements_RDSAP] set " & calc.FormatReducedImprovementFields(ims(1)) & " where PropertyCode = 2009312"))
        Assert.True(calc.sqlOpenDR(dr, "P_Improvements_RDSAP", Nothing, "PropertyCode = 2009312"))
        calc.ReadReducedEnergyImprovementMeasures(dr, back)
        calc.sqlCloseDR(dr)
        calc.sqlCloseConnection()
        Assert.Equal({CStr(ims(0).Current_SAPrating), ims(0).B_Status, CStr(ims(1).Current_SAPrating), ims(1).B_Status, ims(1).L_Status, CStr(ims(1).Potential_SAPrating)},
                     {CStr(saved.Current_SAPrating), saved.B_Status, CStr(back.Current_SAPrating), back.B_Status, back.L_Status, CStr(back.Potential_SAPrating)})
    End Sub
End Class
