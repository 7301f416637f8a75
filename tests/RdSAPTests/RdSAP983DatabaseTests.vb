Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports RdSAP983Calculation

' CalculateRdSAP983 against the SQL Server stand-in (stubs/SqlServer) holding the shipped schema
' (004_Lifespan/src/Database/Lifespan.sql), as the services stand-in runs it.
Public Class ShippedSAPDatabase
    Implements IDisposable

    Private ReadOnly objProcess As Process
    Private ReadOnly strFolder As String = Path.Combine(Path.GetTempPath(), "lsdb-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly ConnectionString As String

    Public Sub New()
        Dim dir As New DirectoryInfo(Path.GetDirectoryName(GetType(ShippedSAPDatabase).Assembly.Location))
        While dir IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(dir.FullName, "stubs", "SqlServer"))
            dir = dir.Parent
        End While
        Dim strExe As String = Path.Combine(dir.FullName, "stubs", "SqlServer", "bin", "Debug", "net48", "SqlServerStandIn.exe")
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim intPort As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        objProcess = Process.Start(New ProcessStartInfo("mono", """" & strExe & """ --port " & intPort & " --data """ & Path.Combine(strFolder, "data") & """ --schema """ & Path.Combine(dir.FullName, "004_Lifespan", "src", "Database", "Lifespan.sql") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If Not (If(objProcess.StandardOutput.ReadLine(), "")).StartsWith("listening") Then Throw New Exception("stand-in did not start")
        ConnectionString = "Server=127.0.0.1," & intPort & ";Database=lsLifespan;User ID=lifespan;Password=x;Pooling=false"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            objProcess.Kill()
            objProcess.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
        Try
            Directory.Delete(strFolder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

Public Class RdSAP983DatabaseTests
    Implements IClassFixture(Of ShippedSAPDatabase)

    Private ReadOnly objDatabase As ShippedSAPDatabase

    Public Sub New(ByVal objDatabase As ShippedSAPDatabase)
        Me.objDatabase = objDatabase
    End Sub

    ' A semi-detached 1930s cavity-wall house with a regular gas boiler, as the form saves it.
    Friend Shared Function House() As SAP2005Calculations.SAP2005DataReduced
        Dim re As New SAP2005Calculations.SAP2005DataReduced
        re.Region = "England and Wales" : re.DwellingType1 = "House" : re.DwellingType2 = "Semi-detached"
        re.AgeBandMain = "C" : re.AgeBandRoof = "Not Applicable" : re.AgeBandExtension = "Not Applicable" : re.AgeBandExtension2 = "Not Applicable"
        re.AgeBandRoofExtension = "Not Applicable" : re.AgeBandRoofExtension2 = "Not Applicable" : re.WallLocationAlt = "Not Applicable"
        re.NoOfStoreys = 2 : re.NoOfRooms = 5
        re.GroundFloorArea = 40 : re.GroundFloorHeight = 2.5 : re.GroundFloorPerimeter = 26 : re.FirstFloorArea = 40 : re.FirstFloorHeight = 2.4
        re.WallConstructionMain = "Cavity" : re.WallInsulationMain = "As Built"
        re.RoofConstructionMain = "Pitched (Slates or Tiles)" : re.RoofInsulationTypeMain = "Between Joists" : re.RoofInsulationThicknessMain = "100mm"
        re.PrimaryHeatingType1 = "Local boiler/heat source" : re.PrimaryHeatingType2 = "Gas" : re.PrimaryHeatingType3 = "Gas boilers post 1998"
        re.PrimaryHeatingType4 = "Regular, auto ignition" : re.PrimaryHeatingGroup = 1 : re.BoilerEfficiency = 73 : re.BoilerSelect = "SAP Table"
        re.PrimaryHeatingControlType = "Prog + roomstat + TRVs" : re.PrimaryHeatingEmitterType = "Radiators" : re.SecondaryHeatingType1 = "None"
        re.WaterHeatingType = "From main heating system" : re.CylinderSize = "Normal (up to 130 litres)" : re.CylinderInsulationType = "Foam"
        re.CylinderInsulationThickness = "25mm" : re.CylinderStatPresent = True
        re.DoubleGlazingInstalledMain = "Post 2002" : re.DoubleGlazingPercentageMain = 100 : re.LELPercentage = 50
        re.MainsGasAvailable = True : re.VentilationType = "Natural" : re.WindowAreaMain = "Typical" : re.SurveyDate = #1/1/2009#
        Return re
    End Function

    <Fact>
    Public Sub TwoDwellingsGetTheirOwnRatingsAndMeasures()
        Dim im1 As SAP2005Calculations.SAP2005Improvements = New CalculateRdSAP983(objDatabase.ConnectionString).RdSAP2005_Improvement(House())
        Dim re As SAP2005Calculations.SAP2005DataReduced = House()
        ' A larger, older, detached solid-brick house, single glazed, with 25 mm of loft insulation.
        re.DwellingType2 = "Detached" : re.AgeBandMain = "A" : re.WallConstructionMain = "Solid Brick" : re.RoofInsulationThicknessMain = "25mm"
        re.RoofAccessMain = True : re.GroundFloorArea = 65 : re.FirstFloorArea = 60 : re.GroundFloorPerimeter = 34
        re.DoubleGlazingInstalledMain = "Not Applicable" : re.DoubleGlazingPercentageMain = 0 : re.LELPercentage = 0
        Dim im2 As SAP2005Calculations.SAP2005Improvements = New CalculateRdSAP983(objDatabase.ConnectionString).RdSAP2005_Improvement(re)

        Assert.InRange(im1.Current_SAPrating, 1, 100)
        Assert.True(im2.Current_SAPrating < im1.Current_SAPrating)
        Assert.True(im2.Current_EIrating < im1.Current_EIrating)
        Assert.True(im1.Potential_SAPrating > im1.Current_SAPrating)
        ' Loft insulation (A) is recommended only where the loft has 25 mm and can be reached.
        Assert.NotEqual("Recommended", im1.A_Status)
        Assert.Equal("Recommended", im2.A_Status)
        Assert.True(im2.A_SAPchange > 0)
    End Sub

    <Fact>
    Public Sub MissingAgeBandIsReportedAsTheDatabaseReportsIt()
        ' No age band: the wall lookup names no age band column; the database error comes through unchanged.
        Dim re As SAP2005Calculations.SAP2005DataReduced = House()
        re.AgeBandMain = ""
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New CalculateRdSAP983(objDatabase.ConnectionString).RdSAP2005_Improvement(re))
        Assert.Contains("Invalid column name 'AgeBand'", ex.Message)
    End Sub

    ' Walls are looked up by country (RdSAP Tables S6-S8): a band H cavity house in Scotland or
    ' Northern Ireland gets its own, lower wall U-value, so it rates differently from one in England.
    <Fact>
    Public Sub ScottishAndNorthernIrishWallsComeFromTheirOwnRows()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim wallU As New List(Of Double), sap As New List(Of Integer)
        For Each strRegion As String In {"England and Wales", "Scotland", "Northern Ireland"}
            Dim re As SAP2005Calculations.SAP2005DataReduced = House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
            re.Region = strRegion : re.AgeBandMain = "H"
            Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
            wallU.Add(rd.WallType1UValue) : sap.Add(rd.SAPrating)
        Next
        Assert.Equal({0.6, 0.45, 0.45}, wallU.ToArray())
        Assert.NotEqual(sap(0), sap(1))
    End Sub

    ' The form saves the whole age band text ("C] 1930-1949"): a 1930s solid floor has its
    ' underfloor heating pipes in the concrete slab (RdSAP 9.83's rule by the band's letter).
    <Fact>
    Public Sub UnderfloorPipesFollowTheSavedAgeBand()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
        re.AgeBandMain = "C] 1930-1949" : re.PrimaryHeatingEmitterType = "Underfloor" : re.GroundFloorConstruction = "Solid"
        Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
        Assert.Equal("Pipes in concrete slab", rd.UnderfloorHeatingType)
    End Sub

    ' A timber frame wall is saved with insulation "Not Applicable" (the form offers no other);
    ' it takes the table's As Built U-value, not 0.
    <Fact>
    Public Sub TimberFrameWallTakesItsAsBuiltUValue()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
        re.WallConstructionMain = "Timber Frame" : re.WallInsulationMain = "Not Applicable"
        Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
        Assert.Equal(1.9, rd.WallType1UValue)
    End Sub

    ' With multiple glazing types the windows are itemised (the form holds the glazed percentage
    ' at 0): two double-glazed windows make the house 100% double and 0% single glazed.
    <Fact>
    Public Sub ItemisedMultipleGlazingKeepsItsGlazedSplit()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
        re.DoubleGlazingMultipleMain = True : re.DoubleGlazingPercentageMain = 0 : re.DoubleGlazingInstalledMain = "Not Applicable"
        re.WindowLocation1 = "Main Property" : re.WindowType1 = "B] Double, 2002 or Later" : re.WindowArea1 = 10
        re.WindowLocation2 = "Main Property" : re.WindowType2 = "C] Double, Unknown Date" : re.WindowArea2 = 5
        Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
        Assert.Equal({100.0, 0.0}, {re._DGPercentage, re._SGPercentage})
    End Sub

    ' A machine whose culture writes "2,5" rates the house as a British one does.
    <Fact>
    Public Sub CommaDecimalCultureRatesAsTheBritishOne()
        Dim sap As New List(Of Double)
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            For Each strCulture As String In {"en-GB", "de-DE"}
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(strCulture)
                Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
                Dim re As SAP2005Calculations.SAP2005DataReduced = House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
                Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
                sap.Add(ri.SAPValue)
            Next
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try
        Assert.Equal(sap(0), sap(1))
    End Sub
End Class
