Partial Public Class RdSAP2009Calculations

    ''' <summary>
    ''' Reads the saved RdSAP 2009 row under drEnergy into Energy and stamps it with the boiler
    ''' database and energy data versions it is to be held under in the 9.91 tables.
    ''' </summary>
    Public Sub ConvertRDSAP2009ToVersion991(ByRef drEnergy As SqlClient.SqlDataReader, ByRef Energy As RdSAP2009Data, ByVal BoilerDatabaseVersion As String, ByVal BoilerDatabaseDate As Object, ByVal EDVersion As String, ByVal EDDate As Object)
        ReadReducedEnergyData(drEnergy, Energy)
        Energy.BoilerDatabaseVersion = BoilerDatabaseVersion
        Energy.BoilerDatabaseDate = BoilerDatabaseDate
        Energy.EDVersion = EDVersion
        Energy.EDDate = EDDate
    End Sub

    ' The 9.91 record is kept in three tables, [991 RdSAP2009-P_Data_RDSAP_991_1] to _3, each keyed by
    ' PropertyCode. These fields go to the second and third; the 9.91 tables hold no column for the
    ' last four; every other field goes to the first.
    Private Shared ReadOnly aSegment2() As String = {"BasementFloorInsulation", "BasementFloorInsulationEvidence"}
    Private Shared ReadOnly aSegment3() As String = {"ConservatoryPresent", "BasementFloorArea", "BasementFloorHeight", "BasementFloorPerimeter", "CHPfraction", "Comments", "CloneType", "Updated"}
    Private Shared ReadOnly aNot991() As String = {"WallLocationAlt", "FirstFloorInsulation", "FirstFloorInsulationEvidence", "FirstFloorType"}

    Private Shared Function IsFieldInSegment(ByVal strName As String, ByVal intSegment As Integer) As Boolean
        Dim c As StringComparer = StringComparer.OrdinalIgnoreCase
        If c.Equals(strName, "PropertyCode") Then Return True
        If aSegment2.Contains(strName, c) Then Return intSegment = 2
        If aSegment3.Contains(strName, c) Then Return intSegment = 3
        Return intSegment = 1 And Not aNot991.Contains(strName, c)
    End Function

    ''' <summary>
    ''' Keeps, of a full list of field names or values (in the order of FormatReducedEnergyFieldNames),
    ''' the items of one 9.91 table segment. Values are split at the commas outside quotes and brackets.
    ''' </summary>
    Private Function SelectSegment(ByVal strList As String, ByVal intSegment As Integer) As String
        Dim aNames() As String = FormatReducedEnergyFieldNames().Split({", "}, StringSplitOptions.None)
        Dim lstItems As New List(Of String), intStart As Integer = 0, intDepth As Integer = 0, fQuoted As Boolean = False
        For i As Integer = 0 To strList.Length
            If i = strList.Length OrElse (strList(i) = ","c And Not fQuoted And intDepth = 0) Then
                lstItems.Add(strList.Substring(intStart, i - intStart).Trim())
                intStart = i + 1
            ElseIf strList(i) = "'"c Then
                fQuoted = Not fQuoted
            ElseIf Not fQuoted And strList(i) = "("c Then
                intDepth += 1
            ElseIf Not fQuoted And strList(i) = ")"c Then
                intDepth -= 1
            End If
        Next
        Dim lstKept As New List(Of String)
        For i As Integer = 0 To aNames.Length - 1
            If IsFieldInSegment(aNames(i), intSegment) Then lstKept.Add(lstItems(i))
        Next
        Return String.Join(", ", lstKept)
    End Function

End Class
