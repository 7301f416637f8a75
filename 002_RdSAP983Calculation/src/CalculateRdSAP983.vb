''' <summary>
''' Wraps one SAP2005Calculations object, built from a connection string, and offers two ways to get
''' improvement measures for a reduced data set. RdSAP2005_Improvement runs the full RdSAP
''' calculation, then the improvement measures, then the element bands, and stops at the first step
''' that returns False. RdSAP2005_Improvement_Recalculate reruns only the improvement step on a
''' caller-supplied improvements object. Both methods share the calculator instance and read its
''' ErrorMessage after a failure.
''' </summary>
Public Class CalculateRdSAP983

    Private objSAPCalc As SAP2005Calculations

    Public Sub New(ByVal ConnectionString As String)
        objSAPCalc = New SAP2005Calculations(ConnectionString)

    End Sub
    Function RdSAP2005_Improvement(ByVal re As SAP2005DataReduced) As SAP2005Improvements
        Dim fOK As Boolean = False
        Dim reSearch As New SAP2005DataReduced
        Dim rd As New SAP2005Data
        Dim rdSearch As New SAP2005Data
        Dim ri As New PhaseOutputs
        Dim riSearch As New PhaseOutputs
        Dim im As New SAP2005Improvements
        Dim re_el As New SAP2005Elements
        Dim re_est As New SAP2005Estimates

        Try
            ' The full calculation must come first, because the rd and ri it is given are passed
            ' on to CreateElementBands below.
            fOK = objSAPCalc.CalculateRDSAP2005(re, rd, ri, True, 0, Nothing)
            If Not fOK Then
                Throw New Exception(objSAPCalc.ErrorMessage)
            End If

            fOK = objSAPCalc.CreateImprovementMeasures(re, reSearch, rdSearch, riSearch, im, re_est)
            If Not fOK Then
                Throw New Exception(objSAPCalc.ErrorMessage)
            End If

            fOK = objSAPCalc.CreateElementBands(re, rd, ri, re_el)
            If Not fOK Then
                Throw New Exception(objSAPCalc.ErrorMessage)
            End If

            Return im

        Catch ex As Exception

            ' An exception from inside the Try is replaced by one carrying ErrorMessage when that
            ' is not blank. Otherwise the original is rethrown with its stack trace intact.
            If Trim(objSAPCalc.ErrorMessage).Length > 0 Then
                Throw New Exception(objSAPCalc.ErrorMessage)
            Else
                Throw
            End If
        End Try

    End Function
    Function RdSAP2005_Improvement_Recalculate(ByVal re As SAP2005DataReduced, ByVal im As SAP2005Improvements) As SAP2005Improvements
        Dim fOK As Boolean = False
        Dim reSearch As New SAP2005DataReduced
        Dim rd As New SAP2005Data
        Dim rdSearch As New SAP2005Data
        Dim riSearch As New PhaseOutputs
        Dim re_el As New SAP2005Elements
        Dim re_est As New SAP2005Estimates

        Try
            fOK = objSAPCalc.CreateImprovementMeasures(re, reSearch, rdSearch, riSearch, im, re_est)
            If fOK Then
                Return im
            Else
                ' This bare exception only serves to reach the handler, which swaps in
                ' ErrorMessage if one is set.
                Throw New Exception
            End If

        Catch ex As Exception

            If Trim(objSAPCalc.ErrorMessage).Length > 0 Then
                Throw New Exception(objSAPCalc.ErrorMessage)
            Else
                Throw
            End If
        End Try
    End Function
End Class
