' 001's rating, improvement statuses, lodgement XML and certificate texts against the shipped database.
Public Class RdSAP2009LodgementTests
    Implements IClassFixture(Of ShippedDatabase)

    Public Sub New(db As ShippedDatabase)
    End Sub

    ' The gas semi (or the storage heated bungalow) as the edit form saves it: every list it leaves unused reads "Not Applicable".
    Private Shared Function SavedDwelling(Optional fGasSemi As Boolean = True) As RdSAP2009Data
        Dim boxed As ValueType = RdSAP2009DatabaseTests.Dwelling(fGasSemi)
        For Each fi In GetType(RdSAP2009Data).GetFields()
            If fi.FieldType Is GetType(String) AndAlso fi.GetValue(boxed) Is Nothing Then fi.SetValue(boxed, SAP2009Calculations.s_NA)
        Next
        Dim r = CType(boxed, RdSAP2009Data)
        r.PrimaryHeatingType1_2 = "None" : r.GroundFloorType = "Ground Floor" : r.DimensionType = "Internal" : r.VentilationType = "Natural"
        r.ConservatoryType = "No Conservatory" : r.DoubleGlazingTypeMain = "Double" : r.DoubleGlazingInstalledMain = "B] 2002 or Later"
        r.TransactionType = "Rental (Social)" : r.SurveyDate = #3/1/2010#
        Return r
    End Function

    ' The gas semi on a community boiler scheme burning LPG, as the edit form sets one (heating code 301, which has no SAP_HeatingSystems row).
    Private Shared Function CommunityDwelling() As RdSAP2009Data
        Dim community = SavedDwelling()
        community.PrimaryHeatingType1 = "Community scheme - boilers" : community.PrimaryHeatingType3 = community.PrimaryHeatingType1 : community.PrimaryHeatingType4 = "Community htg boilers"
        community.PrimaryHeatingType2 = "LPG" : community.HeatingCodePrimary = 301 : community.PrimaryHeatingGroup = 3 : community.BoilerEfficiency = 80 : community.WaterHeatingType = "From community scheme" : community.HeatingCodeWater = 901
        community.PrimaryHeatingControlType = "Flat rate charging, programmer and TRVs"
        Return community
    End Function

    Private Shared Function Rate(ByRef re As RdSAP2009Data, ByRef fe As SAP2009Calculations.SAP2009Data, ByRef c As SAP2009Calculations.SAP2009Calc, ByRef im As SAP2009Calculations.SAP2009Improvements, ByRef eu As SAP2009Calculations.SAP2009EnergyUse) As RdSAP2009Calculations
        Dim calc As New RdSAP2009Calculations, reI As RdSAP2009Data = Nothing, feI As SAP2009Calculations.SAP2009Data = Nothing, cI As SAP2009Calculations.SAP2009Calc = Nothing
        im = New SAP2009Calculations.SAP2009Improvements : eu = New SAP2009Calculations.SAP2009EnergyUse
        calc.CalculateRDSAP2009_Initialise2()
        Assert.True(calc.CalculateRDSAP2009(re, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        Assert.True(calc.RDCalculateImprovementMeasures(re, c, reI, feI, cI, im, eu, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        Return calc
    End Function

    ' A mid-floor flat over a heated flat loses no heat through its floor (the form offers "Above Heated Space").
    <Fact>
    Public Sub FlatAboveHeatedSpaceLosesNoHeatThroughItsFloor()
        Dim fe As New List(Of SAP2009Calculations.SAP2009Data), sap As New List(Of Integer)
        For Each strFloor As String In {"Above Heated Space", "Above Unheated Space"}
            Dim re = RdSAP2009DatabaseTests.Dwelling(True), f As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
            re.DwellingType1 = "Flat" : re.DwellingType2 = "Mid-Terrace" : re.DwellingType3 = "Mid-Floor" : re.BlockFloorType = strFloor
            re.RoofConstructionMain = "Another Dwelling Above" : re.FirstFloorArea = 0 : re.NoOfStoreys = 1
            Dim calc As New RdSAP2009Calculations
            calc.CalculateRDSAP2009_Initialise2()
            Assert.True(calc.CalculateRDSAP2009(re, f, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
            fe.Add(f) : sap.Add(re.SAPrating)
        Next
        Dim IsFloor As Predicate(Of SAP2009Calculations.SAP2009Data_Envelopes) = Function(e) e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_GroundFloor Or e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_ExposedFloor
        Assert.False(Array.Exists(fe(0).Envelopes, IsFloor))
        Assert.True(Array.Exists(fe(1).Envelopes, IsFloor))
        Assert.True(sap(0) > sap(1))
    End Sub

    ' Loft insulation on the gas semi's 100 mm loft gains less than a SAP point: the status is saved as its text.
    <Fact>
    Public Sub MeasureGainingTooLittleIsSavedWithItsStatusText()
        Dim re = RdSAP2009DatabaseTests.Dwelling(True), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        Rate(re, fe, c, im, eu)
        Assert.Equal("SAP Improvement Too Small", im.A_Status)
    End Sub

    ' EPC.pdf's potential costs and CO2 are those of the dwelling with its kept measures (A to M): the
    ' gas semi's cavity fill, draught-proofing, lighting and boiler bring its heating and hot water down.
    <Fact>
    Public Sub PotentialCostsAreThoseWithTheKeptMeasures()
        Dim re = RdSAP2009DatabaseTests.Dwelling(True), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        Rate(re, fe, c, im, eu)
        Assert.True(eu.Potential_HeatingCost < eu.Current_HeatingCost And eu.Potential_HWCost < eu.Current_HWCost, eu.Potential_HeatingCost & " " & eu.Potential_HWCost)
        Assert.Equal(Math.Round(im.Potential_CO2emissions, 1), eu.Potential_CO2Emissions)
    End Sub

    ' The lodgement XML of the rated dwelling with disclosure code 3, as the program writes it.
    Private Shared Function LodgementXml(calc As RdSAP2009Calculations, ByRef re As RdSAP2009Data, ByRef fe As SAP2009Calculations.SAP2009Data, ByRef c As SAP2009Calculations.SAP2009Calc, ByRef im As SAP2009Calculations.SAP2009Improvements, ByRef eu As SAP2009Calculations.SAP2009EnergyUse, Optional strFile As String = Nothing) As String
        Dim eb As New SAP2009Calculations.SAP2009EnergyBanding
        calc.RDCalculateEnergyBanding(re, fe, c, eb)
        re.RPD = 3 : fe.RPD = re.RPD : fe.SurveyDate = "01/03/2010"
        Dim project As New SAP2009Calculations.SAP2009Project
        project.UPRN = "1000000001" : project.Address1 = "3 Mill Lane" : project.CertificateDate = #3/2/2010#
        Dim general As New SAP2009General, ud = general.GetUserDetails()
        If strFile Is Nothing Then strFile = IO.Path.GetTempFileName()
        Call New SAP2009Outputs().SaveXMLRDSAP(strFile, project, fe, c, eb, eu, im, New SAP2009Calculations.SAP2009HeatDemand, re, New SAP2009Outputs.SAP2009Recommendations(im, re),
                                               general.GetSchemeDetails(ud.CertificateNumber), ud, RdSAP2009EPCHelper.LoadRelatedPartyDisclosure(re), RdSAP2009EPCHelper.LoadAddendaItemText(re))
        LodgementXml = IO.File.ReadAllText(strFile)
        IO.File.Delete(strFile)
    End Function

    ' The community dwelling's lodgement XML carries the disclosure code the edit form stores (ED_RPD.Code), the code of the
    ' postcode's region (SAP_MET), the survey's count of low energy outlets (3 of 6) and its water heating code (901, from the scheme).
    <Fact>
    Public Sub LodgementXmlCarriesTheStoredRelatedPartyCodeTheRegionCodeTheLowEnergyOutletsAndTheWaterHeatingCode()
        Dim re = CommunityDwelling(), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        re.Region2 = "Midlands (England)" : re.NoOfLights = 6 : re.NoOfLEL = 3 : re.LELPercentage = 50
        Dim strXml As String = LodgementXml(Rate(re, fe, c, im, eu), re, fe, c, im, eu)
        Assert.Equal({"3", "6", "3", "901"}, {"Related-Party-Disclosure-Number", "Region-Code", "Low-Energy-Fixed-Lighting-Outlets-Count", "Water-Heating-Code"}.Select(Function(n) Text.RegularExpressions.Regex.Match(strXml, n & ">(\d+)<").Groups(1).Value).ToArray())
    End Sub

    ' A Scottish dwelling lodges the potential ratings its certificate shows, and its region's code.
    <Fact>
    Public Sub ScottishLodgementCarriesThePotentialRatings()
        Dim re = SavedDwelling(), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        re.Region = "Scotland" : re.Region2 = "East (Scotland)"
        Dim strXml As String = LodgementXml(Rate(re, fe, c, im, eu), re, fe, c, im, eu)
        Assert.True(im.Potential_SAPrating > im.Current_SAPrating)
        Assert.Equal({im.Potential_SAPrating.ToString(), im.Potential_EIrating.ToString(), "15"}, {"Energy-Rating-Potential", "Environmental-Impact-Potential", "Region-Code"}.Select(Function(n) Text.RegularExpressions.Regex.Match(strXml, n & ">(\d+)<").Groups(1).Value).ToArray())
    End Sub

    ' The lodgement XML lists only the floors and flues the dwelling has: its extension of six storeys has
    ' six floor rows, and its second main system, an air source heat pump (whose flue list the edit form
    ' locks at "None"), has no flue rows beside the gas boiler's room-sealed flue.
    <Fact>
    Public Sub LodgementXmlListsOnlyTheFloorsAndFluesTheDwellingHas()
        Dim re = SavedDwelling(), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        re.AgeBandExtension = "C" : re.WallConstructionExtension = "Cavity" : re.WallInsulationExtension = "As Built" : re.RoofConstructionExtension = "Pitched (Slates or Tiles)"
        re.RoofInsulationTypeExtension = "Between Joists" : re.RoofInsulationThicknessExtension = "100mm" : re.GroundFloorConstructionExtension = "Suspended Timber" : re.GroundFloorInsulationExtension = "As Built"
        re.GroundFloorTypeExtension = "Ground Floor" : re.NoOfStoreysExtension = 6
        re.GroundFloorAreaExtension = 6 : re.FirstFloorAreaExtension = 6 : re.SecondFloorAreaExtension = 6 : re.ThirdFloorAreaExtension = 6 : re.FourthFloorAreaExtension = 6 : re.FifthFloorAreaExtension = 6
        re.GroundFloorPerimeterExtension = 7 : re.FirstFloorPerimeterExtension = 7 : re.SecondFloorPerimeterExtension = 7 : re.ThirdFloorPerimeterExtension = 7 : re.FourthFloorPerimeterExtension = 7 : re.FifthFloorPerimeterExtension = 7
        re.GroundFloorHeightExtension = 2.4 : re.FirstFloorHeightExtension = 2.4 : re.SecondFloorHeightExtension = 2.4 : re.ThirdFloorHeightExtension = 2.4 : re.FourthFloorHeightExtension = 2.4 : re.FifthFloorHeightExtension = 2.4
        re.FlueType = "Room Sealed"
        re.PrimaryHeatingType1_2 = "Individual heating system" : re.PrimaryHeatingType2_2 = "Electricity" : re.PrimaryHeatingType3_2 = "Heat Pump" : re.PrimaryHeatingType4_2 = "Air source"
        re.HeatingCodePrimary_2 = 204 : re.PrimaryHeatingGroup_2 = 2 : re.BoilerSelect_2 = BOILER_SOURCE_LIST : re.PrimaryHeatingEmitterType_2 = "Radiators" : re.FlueType_2 = "None" : re.BoilerFraction_2 = 0.2
        Dim strXml As String = LodgementXml(Rate(re, fe, c, im, eu), re, fe, c, im, eu)
        Dim strExtension As String = strXml.Substring(strXml.IndexOf("Extension<"))
        Assert.Equal(6, Text.RegularExpressions.Regex.Matches(strExtension, "<[^/>]*SAP-Floor-Dimension>").Count)
        Assert.Equal({"2"}, Text.RegularExpressions.Regex.Matches(strXml, "Boiler-Flue-Type>(\d)<").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).ToArray())
    End Sub

    ' A survey whose transaction type was left unset cannot be lodged: the XML stops at that element
    ' and leaves no part-written file behind.
    <Fact>
    Public Sub LodgementXmlThatFailsLeavesNoFile()
        Dim re = SavedDwelling(), fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        re.TransactionType = SAP2009Calculations.s_NA
        Dim calc = Rate(re, fe, c, im, eu), strFile As String = IO.Path.GetTempFileName()
        Assert.Contains("transactiontype", Assert.ThrowsAny(Of Exception)(Function() LodgementXml(calc, re, fe, c, im, eu, strFile)).Message)
        Assert.False(IO.File.Exists(strFile))
    End Sub

    ' The certificate's addenda come from ED_Addenda in the certificate's language.
    <Fact>
    Public Sub AddendaTextsComeInTheCertificatesLanguage()
        Dim re = RdSAP2009DatabaseTests.Dwelling(True)
        re.Addenda1 = 5 : re.Addenda2 = 1
        Dim english = RdSAP2009EPCHelper.LoadAddendaItemText(re)
        re.WelshEPC = True
        Dim welsh = RdSAP2009EPCHelper.LoadAddendaItemText(re)
        Assert.Equal(2, english.Length)
        Assert.StartsWith("The dwelling has stone walls", english(0))
        Assert.Contains("wind-driven rain", english(1))
        Assert.StartsWith("Mae gan yr annedd waliau cerrig", welsh(0))
    End Sub

    ' The dwelling rated and its certificate's summary rows worked out.
    Private Shared Function Banding(ByVal re As RdSAP2009Data) As SAP2009Calculations.SAP2009EnergyBanding
        Dim fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As SAP2009Calculations.SAP2009Improvements = Nothing, eu As SAP2009Calculations.SAP2009EnergyUse = Nothing
        Dim eb As New SAP2009Calculations.SAP2009EnergyBanding
        Rate(re, fe, c, im, eu).RDCalculateEnergyBanding(re, fe, c, eb)
        Return eb
    End Function

    ' A Welsh certificate's summary rows are in Welsh: the gas semi's full double glazing, gas boiler,
    ' controls and hot water from its main system.
    <Fact>
    Public Sub WelshCertificateSummaryRowsAreInWelsh()
        Dim re = SavedDwelling()
        re.WelshEPC = True
        Dim eb = Banding(re)
        Assert.Equal({"Gwydr dwbl llawn", "Boeler a rheiddiaduron, nwy prif gyflenwad", "Rhaglennydd, thermostat ystafell a TRVs", "O'r brif system"},
                     {eb.WindowsDescription, eb.MHDescription, eb.MHControlsDescription, eb.HWDescription})
    End Sub

    ' The certificate's secondary heating row names the kind and fuel the form records (SecondaryHeatingType1
    ' the fuel, 2 the kind), and "None" for a dwelling without secondary heating.
    <Fact>
    Public Sub SecondaryHeatingRowNamesTheRecordedHeaterAndFuel()
        Dim rows As New List(Of String)
        For Each pair As String() In {({"None", ""}), ({"Electricity", "Portable electric htrs"}), ({"Gas", "Panel, conv or radiant emitters"})}
            Dim re = SavedDwelling()
            re.NoOfHeatedRooms = re.NoOfRooms : re.SecondaryHeatingType1 = pair(0) : re.SecondaryHeatingType2 = pair(1)
            rows.Add(Banding(re).SHDescription)
        Next
        Assert.Equal({"None", "Portable electric heaters", "Room heaters, mains gas"}, rows)
    End Sub

    ' The certificate's hot water row: the gas semi's cylinder without a thermostat carries the note, the
    ' gas multi-point heater the edit form lists (SAP_WaterHeatingSystems) is named as one, and the storage
    ' heated bungalow's immersion ticked off peak is described so.
    <Fact>
    Public Sub HotWaterRowNotesNoCylinderThermostatAndNamesTheListedMultiPoint()
        Dim strMultiPoint As Object = Nothing
        Assert.True(SAP2009sqlInterface.sqlFindField("SAP_WaterHeatingSystems", "WaterHeatingType", strMultiPoint, "Fuel = 'Gas' AND WaterHeatingType LIKE '%multi point%' AND ExcludeRDSAP = 0"))
        Dim rows As New List(Of String)
        For Each strType As String In {"From main heating system", strMultiPoint}
            Dim re = SavedDwelling()
            re.WaterHeatingType = strType : re.CylinderStatPresent = False
            If strType <> "From main heating system" Then re.CylinderSize = "None"
            rows.Add(Banding(re).HWDescription)
        Next
        Dim storage = RdSAP2009DatabaseTests.Dwelling(False)
        storage.ElectricImmersionOffPeak = True
        rows.Add(Banding(storage).HWDescription)
        Assert.Equal({"From main system, no cylinder thermostat", "Gas multipoint", "Electric immersion, off-peak"}, rows)
    End Sub

    ' The environmental stars of main heating and hot water follow their fuels' CO2 factors (Table 12):
    ' mains gas (0.198 kg/kWh) at the boiler's 70%, 0.28, gives 4; electricity (0.517) at 100% gives 1;
    ' a community boiler scheme burning LPG (0.245), through its network (loss factor 1.5) at 80%, 0.46, gives 2, for its hot water too;
    ' an electric immersion on that scheme is rated as electricity, for cost too; a CHP scheme as the form gives it (35% of the heat
    ' from gas CHP at 50% heat and 25% electrical efficiency, the rest from the LPG boilers), 0.35, gives 3.
    ' The community scheme's controls are rated as the form's group 3 list rates them.
    <Fact>
    Public Sub HeatingAndHotWaterStarsFollowTheirFuels()
        Dim community = CommunityDwelling()
        Dim immersion = community : immersion.WaterHeatingType = "Electric immersion"
        Dim chp = community : chp.PrimaryHeatingType1 = "Community scheme - CHP" : chp.CHPFuel = "Gas" : chp.CHPfraction = 0.35 : chp.CHPElectricalEfficiency = 25 : chp.CHPHeatEfficiency = 50
        Dim eb = {SavedDwelling(), SavedDwelling(False), community, immersion, chp}.Select(Function(re) Banding(re)).ToArray()
        Assert.Equal({4, 4, 1, 1, 2, 2, 1, 1, 3, 3}, {eb(0).MHCO2Rating, eb(0).HWCO2Rating, eb(1).MHCO2Rating, eb(1).HWCO2Rating, eb(2).MHCO2Rating, eb(2).HWCO2Rating, eb(3).HWCO2Rating, eb(3).HWCostRating, eb(4).MHCO2Rating, eb(2).MHControlsCostRating})
    End Sub

End Class
