' 001's database access is shared by every instance, so the tests of this assembly run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The SQL Server stand-in with the database the program ships (004_Lifespan/src/Database/Lifespan.sql).</summary>
Public Class ShippedDatabase
    Implements IDisposable

    ''' <summary>
    ''' The server process that New starts and Dispose kills; every test of a class using this
    ''' fixture talks to it through the shared connection string.
    ''' </summary>
    ReadOnly process As Diagnostics.Process
    ''' <summary>
    ''' A fresh folder under the temp path for each fixture, so the server's data files never mix
    ''' between runs; Dispose deletes it with everything in it.
    ''' </summary>
    ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "lsdb-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Finds the checkout root by walking up from the test assembly, starts SqlServerStandIn.exe
    ''' under mono on a free loopback port with the shipped schema, waits for it to report that it
    ''' is listening, and then points SAP2009sqlInterface at it.
    ''' </summary>
    Public Sub New()
        Dim dir As New IO.DirectoryInfo(IO.Path.GetDirectoryName(GetType(ShippedDatabase).Assembly.Location))
        ' Climbs one parent at a time until a folder holding stubs/SqlServer is found; if no
        ' ancestor holds it, dir ends as Nothing and dir.FullName below throws.
        While dir IsNot Nothing AndAlso Not IO.Directory.Exists(IO.Path.Combine(dir.FullName, "stubs", "SqlServer"))
            dir = dir.Parent
        End While
        Dim exe As String = IO.Path.Combine(dir.FullName, "stubs", "SqlServer", "bin", "Debug", "net48", "SqlServerStandIn.exe")
        ' Binding to port 0 lets the OS pick an unused port; the listener is stopped at once so
        ' the server can bind that same port.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        ' Each path is wrapped in double quotes so folders with spaces reach the server as single
        ' arguments; the data folder sits inside the per-fixture temp folder.
        Dim psi As New Diagnostics.ProcessStartInfo("mono", """" & exe & """ --port " & port & " --data """ & IO.Path.Combine(folder, "data") & """ --schema """ & IO.Path.Combine(dir.FullName, "004_Lifespan", "src", "Database", "Lifespan.sql") & """")
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True
        process = Diagnostics.Process.Start(psi)
        ' Blocks until the server writes its first line; if stdout closes first, ReadLine gives
        ' Nothing, which is treated as "", so the check fails and construction throws.
        If Not (If(process.StandardOutput.ReadLine(), "")).StartsWith("listening") Then Throw New Exception("stand-in did not start")
        ' The connection string is set once on a shared module, so every calculator instance uses
        ' this server; Pooling=false means closed connections are not kept in a pool between
        ' calls.
        SAP2009sqlInterface.sqlSetConnectionString("Data Source=127.0.0.1," & port & ";user=lifespan;pwd=x;Initial Catalog=lsTest;Pooling=false;")
    End Sub

    ''' <summary>
    ''' Clears the connection string before killing the server so no later call reaches a dead port;
    ''' the kill waits up to 5 seconds for the process to exit.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SAP2009sqlInterface.sqlSetConnectionString(Nothing)
        ' InvalidOperationException covers a process that has already exited.
        Try : process.Kill() : process.WaitForExit(5000) : Catch ex As InvalidOperationException : End Try
        ' IOException, including a missing folder, is swallowed so cleanup never fails a test run.
        Try : IO.Directory.Delete(folder, True) : Catch ex As IO.IOException : End Try
    End Sub
End Class

''' <summary>
''' As an xUnit class fixture, one ShippedDatabase is created before this class's first test and
''' disposed after its last.
''' </summary>
Public Class RdSAP2009DatabaseTests
    Implements IClassFixture(Of ShippedDatabase)

    ''' <summary>
    ''' The fixture is taken only so that xUnit creates it; the tests reach the database through the
    ''' connection string it sets.
    ''' </summary>
    Public Sub New(db As ShippedDatabase)
    End Sub

    ''' <summary>
    ''' Builds a surveyed dwelling: True gives a two-storey band C cavity gas semi with a condensing
    ''' boiler, False a one-storey band F solid brick detached bungalow on off-peak storage heaters;
    ''' the first block sets the fields both share.
    ''' </summary>
    Friend Shared Function Dwelling(fGasSemi As Boolean) As RdSAP2009Data
        Dim r As New RdSAP2009Data
        r.Region = "England and Wales" : r.WindowAreaMain = "Typical" : r.DoubleGlazingPercentageMain = 100
        r.RoofConstructionMain = "Pitched (Slates or Tiles)" : r.RoofInsulationTypeMain = "Between Joists" : r.GroundFloorInsulation = "As Built" : r.WallInsulationMain = "As Built"
        r.CylinderSize = "Normal (90-130 litres)" : r.PrimaryHeatingType1 = "Individual heating system" : r.BoilerSelect = BOILER_SOURCE_LIST
        If fGasSemi Then
            r.DwellingType1 = "House" : r.DwellingType2 = "Semi-Detached" : r.AgeBandMain = "C" : r.WallConstructionMain = "Cavity"
            ' Two floors of 40 m² each give 80 m² in all, with a heated volume of 2 × 40 × 2.4 =
            ' 192 m³.
            r.GroundFloorArea = 40 : r.FirstFloorArea = 40 : r.GroundFloorPerimeter = 26 : r.FirstFloorPerimeter = 26 : r.GroundFloorHeight = 2.4 : r.FirstFloorHeight = 2.4
            r.RoofInsulationThicknessMain = "100mm" : r.GroundFloorConstruction = "Suspended Timber" : r.NoOfRooms = 5 : r.NoOfStoreys = 2
            r.PrimaryHeatingType2 = "Gas" : r.PrimaryHeatingType3 = "Gas boilers post 1998" : r.PrimaryHeatingType4 = "Condensing, auto ignition" : r.HeatingCodePrimary = 102 : r.PrimaryHeatingGroup = 1
            r.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs" : r.MeterType = "Single"
            r.WaterHeatingType = "From main heating system" : r.WaterHeatingFuel = "Gas" : r.CylinderStatPresent = True : r.CylinderInsulationType = "Foam" : r.CylinderInsulationThickness = "25mm"
        Else
            r.DwellingType1 = "Bungalow" : r.DwellingType2 = "Detached" : r.AgeBandMain = "F" : r.WallConstructionMain = "Solid Brick"
            ' Only the ground floor is filled in, so this dwelling has one floor; the test below
            ' expects one floor name for it.
            r.GroundFloorArea = 75 : r.GroundFloorPerimeter = 36 : r.GroundFloorHeight = 2.5
            r.RoofInsulationThicknessMain = "200mm" : r.GroundFloorConstruction = "Solid" : r.NoOfRooms = 4 : r.NoOfStoreys = 1
            r.PrimaryHeatingType2 = "Electricity" : r.PrimaryHeatingType3 = "Storage rads off peak" : r.PrimaryHeatingType4 = "Modern storage htrs" : r.HeatingCodePrimary = 402 : r.PrimaryHeatingGroup = 4
            r.PrimaryHeatingControlType = "Automatic charge control" : r.MeterType = "Dual"
            r.WaterHeatingType = "Electric immersion" : r.WaterHeatingFuel = "Electricity" : r.CylinderInsulationType = "Jacket" : r.CylinderInsulationThickness = "50mm"
        End If
        Return r
    End Function

    ' The edit form stores the age band as its list text ("C] 1930-1949"); it rates as band C.
    <Fact>
    Public Sub AgeBandListTextRatesAsItsLetter()
        ' One calculator is reused, so CalculateRDSAP2009_Initialise2 is called before each
        ' rating; fe is overwritten by the second run, while c1 and c2 stay separate.
        Dim calc As New RdSAP2009Calculations
        Dim rLetter = Dwelling(True), rText = Dwelling(True)
        rText.AgeBandMain = "C] 1930-1949"
        Dim fe As SAP2009Calculations.SAP2009Data = Nothing, c1 As SAP2009Calculations.SAP2009Calc = Nothing, c2 As SAP2009Calculations.SAP2009Calc = Nothing
        calc.CalculateRDSAP2009_Initialise2()
        Assert.True(calc.CalculateRDSAP2009(rLetter, fe, c1, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        calc.CalculateRDSAP2009_Initialise2()
        Assert.True(calc.CalculateRDSAP2009(rText, fe, c2, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        Assert.Equal(rLetter.SAPrating, rText.SAPrating)
    End Sub

    ' The edit form stores a window's glazing type as its list text ("F] Triple"); the window loses
    ' heat as glazing type F, at triple glazing's U-value of 1.8.
    <Fact>
    Public Sub WindowGlazingListTextRatesAsItsLetter()
        Dim calc As New RdSAP2009Calculations
        Dim r = Dwelling(True)
        ' A single 10 m² window on the main property carries the glazing list text.
        r.WindowAreaMain = "Much Less than Typical" : r.WindowLocation1 = "Main Property" : r.WindowType1 = "F] Triple" : r.WindowArea1 = 10
        Dim fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        calc.CalculateRDSAP2009_Initialise2()
        Assert.True(calc.CalculateRDSAP2009(r, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        ' Single throws unless exactly one opening is named "Window 1".
        Dim w = fe.Openings.Single(Function(o) o.Name = "Window 1")
        ' Area times U-value is 10 × 1.8 = 18, the heat loss in W/K, compared as exact doubles.
        Assert.Equal({1.8, 10 * 1.8}, {w.UValue, w.Area * w.UValue})
    End Sub

    ' Each dwelling is rated with the prices, boiler flags and wall tables of the shipped database,
    ' and its improvement measures follow its own walls and heating.
    <Fact>
    Public Sub TwoDwellingsRateAndGetTheirOwnMeasures()
        Dim calc As New RdSAP2009Calculations
        Dim ratings As New List(Of SAP2009Calculations.SAP2009Improvements)
        ' True runs first, so ratings(0) is the gas semi and ratings(1) the bungalow.
        For Each fGasSemi As Boolean In {True, False}
            Dim re = Dwelling(fGasSemi), reI As RdSAP2009Data = Nothing
            Dim fe As SAP2009Calculations.SAP2009Data = Nothing, feI As SAP2009Calculations.SAP2009Data = Nothing
            Dim c As SAP2009Calculations.SAP2009Calc = Nothing, cI As SAP2009Calculations.SAP2009Calc = Nothing
            Dim im As New SAP2009Calculations.SAP2009Improvements, eu As New SAP2009Calculations.SAP2009EnergyUse
            calc.CalculateRDSAP2009_Initialise2()
            Assert.True(calc.CalculateRDSAP2009(re, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            ' The improvement run starts from the rating's own c, and the current SAP rating it
            ' reports must match the one just written to re.
            Assert.True(calc.RDCalculateImprovementMeasures(re, c, reI, feI, cI, im, eu, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            Assert.Equal(re.SAPrating, im.Current_SAPrating)
            Assert.True(im.Potential_SAPrating > im.Current_SAPrating)
            ' What the edit form and the worksheet report read: each measure's cancelled text, the
            ' floor table and every monthly row of the worksheet.
            Assert.Equal("", im.A_Cancelled)
            ' The floor table has one entry per storey: 2 for the semi, 1 for the bungalow.
            Assert.Equal(If(fGasSemi, 2, 1), c.aFieldFloorName.Length)
            ' The primary circuit loss factor holds one value per month, 12 in all.
            Assert.Equal(12, c.aPrimaryCircuitLossFactor.Length)
            ratings.Add(im)
        Next
        Assert.InRange(ratings(0).Current_SAPrating, 39, 68)
        Assert.True(ratings(0).Current_EIrating > ratings(1).Current_EIrating)
        ' Measure B is recommended for the gas semi but marked not applicable for the bungalow,
        ' whose walls and heating differ.
        Assert.Equal(SAP2009Calculations.s_R, ratings(0).B_Status)
        Assert.Equal(SAP2009Calculations.s_NA, ratings(1).B_Status)

        ' A dwelling without floor area is refused with the field to correct.
        Dim empty = Dwelling(True)
        ' Zeroing both floors leaves no floor area; Nothing is passed for fe and c because the
        ' rating is expected to stop before filling them.
        empty.GroundFloorArea = 0 : empty.FirstFloorArea = 0
        Assert.False(calc.CalculateRDSAP2009(empty, Nothing, Nothing, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False))
        Assert.Equal("GroundFloorArea", calc.ErrorFieldNameRDSAP)
    End Sub

    ' The heating measures follow the heating: gas room heaters get a gas condensing boiler (S),
    ' electric room heaters off the gas main get fan storage heaters with a dual immersion (L).
    <Fact>
    Public Sub RoomHeatersGetTheirOwnHeatingMeasure()
        Dim calc As New RdSAP2009Calculations
        Dim ims As New List(Of SAP2009Calculations.SAP2009Improvements)
        For Each fGas As Boolean In {True, False}
            ' Starts from the bungalow and turns it into a heating group 6 room heater dwelling on
            ' a single-rate meter, with only mains gas availability and the heater fuel differing
            ' between the two passes.
            Dim re = Dwelling(False), reI As RdSAP2009Data = Nothing
            re.MainsGasAvailable = fGas : re.MeterType = "Single" : re.PrimaryHeatingGroup = 6 : re.PrimaryHeatingControlType = "Appliance thermostats"
            re.PrimaryHeatingType2 = If(fGas, "Gas", "Electricity") : re.PrimaryHeatingType3 = If(fGas, "Gas fired room htrs", "Electric room htrs")
            re.PrimaryHeatingType4 = If(fGas, "Gas fire, open flue, 1980 or later", "Panel, conv or radiant emitters") : re.HeatingCodePrimary = If(fGas, 602, 691)
            Dim feI As SAP2009Calculations.SAP2009Data = Nothing, cI As SAP2009Calculations.SAP2009Calc = Nothing
            Dim im As New SAP2009Calculations.SAP2009Improvements, eu As New SAP2009Calculations.SAP2009EnergyUse
            calc.CalculateRDSAP2009_Initialise2()
            ' Nothing is passed for c, so the measures are worked out without a prior
            ' CalculateRDSAP2009 call.
            Assert.True(calc.RDCalculateImprovementMeasures(re, Nothing, reI, feI, cI, im, eu, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            ims.Add(im)
        Next
        Assert.Equal(SAP2009Calculations.s_R, ims(0).S_Status)
        Assert.Equal(27, ims(0).S_RecNumber)
        Assert.Equal(SAP2009Calculations.s_NA, ims(0).L_Status)
        ' The kilogram figure must equal the other CO2 figure × 1000 to 6 decimal places.
        Assert.Equal(ims(0).S_CO2emissions * 1000, ims(0).S_CO2emissionsKG, 6)
        ' The primary energy after measure S lies between 1.0 and the current primary energy.
        Assert.InRange(ims(0).S_PrimaryEnergy, 1.0, ims(0).Current_PrimaryEnergy)
        Assert.Equal(SAP2009Calculations.s_R, ims(1).L_Status)
        Assert.Equal(24, ims(1).L_RecNumber)
        Assert.Equal(SAP2009Calculations.s_NA, ims(1).S_Status)
        Assert.Equal(SAP2009Calculations.s_NA, ims(1).T_Status)
    End Sub

    ' Walls are looked up by country (RdSAP 2009 Tables S6-S8): a band H solid brick bungalow in
    ' Scotland gets its own, lower wall U-value, so it rates differently from the same one in England.
    <Fact>
    Public Sub ScottishWallsComeFromTheirOwnTable()
        Dim calc As New RdSAP2009Calculations
        Dim wallU As New List(Of Double), sap As New List(Of Integer)
        ' England and Wales runs first, so index 0 is England and index 1 Scotland in both lists.
        For Each strRegion As String In {"England and Wales", "Scotland"}
            Dim re = Dwelling(False), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
            re.Region = strRegion : re.AgeBandMain = "H"
            calc.CalculateRDSAP2009_Initialise2()
            Assert.True(calc.CalculateRDSAP2009(re, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            ' Array.Find takes the first external wall envelope and would give Nothing if there
            ' were none.
            wallU.Add(Array.Find(fe.Envelopes, Function(e) e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_ExternalWall).UValue)
            sap.Add(re.SAPrating)
        Next
        ' The band H solid brick wall U-value is 0.6 in England and 0.45 in Scotland.
        Assert.Equal({0.6, 0.45}, wallU.ToArray())
        Assert.NotEqual(sap(0), sap(1))
    End Sub

End Class
