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

End Class
