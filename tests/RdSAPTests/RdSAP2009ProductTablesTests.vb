''' <summary>001's Update Boiler Database against the services stand-in (the Lifespan SAP Web Site) and the shipped database.</summary>
Public Class RdSAP2009ProductTablesTests
    Implements IClassFixture(Of ShippedDatabase)

    Public Sub New(db As ShippedDatabase)
    End Sub

    ' The product tables are filled from the web site, its version is recorded, and the details
    ' report of a boiler chosen from them is written.
    <Fact>
    Public Sub ProductTablesAreLoadedAndAChosenBoilerIsReported()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim data As String = IO.Path.Combine(IO.Path.GetTempPath(), "svc" & Guid.NewGuid().ToString("N"))
        Dim t As New Threading.Thread(Sub() LifespanServices.Program.Main(New String() {port.ToString(), data, ""}))
        t.IsBackground = True : t.Start()
        SAP2009Calculations.ProductDatabaseAddress = "http://localhost:" & port & "/ProductDatabase"
        Dim calc As New SAP2009Calculations
        For i As Integer = 1 To 50
            Try
                calc.UpdateProductTables()
                Exit For
            Catch ex As Net.WebException
                Threading.Thread.Sleep(100)
            End Try
        Next

        Dim objData As New SAP2009Calculations.SAP2009Data
        objData.BoilerSelect = BOILER_SOURCE_DATABASE_GAS
        objData.BoilerCode = 9001
        Dim objProject As New SAP2009Calculations.SAP2009Project
        objProject.Address1 = "1 Lodge Road"
        Dim strFile As String = IO.Path.Combine(data, "BoilerDetails.pdf")
        Dim outputs As New SAP2009Outputs
        outputs.Save(strFile, SAP2009Outputs.sapOutputType.sapOutputType_BoilerDetails, objProject, objData)

        Dim strVersion As String = calc.GetCurrentProductDatabaseVersion(), strDate As String = calc.GetCurrentProductDatabaseDate()
        Dim fBoiler As Boolean = calc.sqlHasRecords("Product_MH_GasOil", "BoilerCode = 9001 AND Brand = 'Northfield'")
        Dim fManufacturer991 As Boolean = calc.sqlHasRecords("991 RdSAP2009-Product_Manufacturer1", "ManufacturerCode = 101")
        ' 001's shared connection is closed before this database goes, so the next tests open their own.
        SAP2009sqlInterface.sqlCloseConnection()

        Assert.Equal("3", strVersion)
        Assert.Equal("01/12/2026", strDate)
        Assert.True(fBoiler)
        Assert.True(fManufacturer991)
        Assert.Contains("009001", RdSAP2009JobTests.Text(strFile))
    End Sub
End Class
