Option Compare Text
Option Explicit On

''' <summary>
''' RdSAP 2009 (Appendix S of SAP 2009): expands the reduced survey data into full SAP 2009 data
''' with the conventions of Appendix S, then rates it with the SAP 2009 worksheet.
''' </summary>
Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    ' Appendix S: default door area and U-value, storey height added between floors for walls.
    Private Const dblDoorArea As Double = 1.85
    ''' <summary>
    ''' Every door added in CalculateRDSAP2009 gets this U-value. It uses dblDoorArea as both its
    ''' height and its area, and a width of 1.0.
    ''' </summary>
    Private Const dblDoorUValue As Double = 3.0
    ''' <summary>
    ''' Added to the height of each storey except the lowest one counted for a part. So two 2.5 m
    ''' storeys give 2.5 + 2.75 = 5.25 m of wall height per metre of perimeter.
    ''' </summary>
    Private Const dblFloorDepth As Double = 0.25

    ''' <summary>One part of the dwelling (main, extension 1, extension 2).</summary>
    Private Structure RdPart
        Public Name As String
        ''' <summary>
        ''' Only the first character of the age band text is kept, and the wall, roof and floor
        ''' lookups use it in that form.
        ''' </summary>
        Public AgeBand As String
        Public WallConstruction As String
        Public WallInsulation As String
        Public RoofConstruction As String
        Public RoofInsulationType As String
        Public RoofInsulationThickness As String
        Public RoofExtraInsulation As Boolean
        Public RoofRoomsType As String
        Public RoofRoomsThickness As String
        Public FloorConstruction As String
        Public FloorInsulation As String
        ''' <summary>
        ''' Above zero, a room in roof is added for the part, one storey above the highest storey
        ''' that has floor area.
        ''' </summary>
        Public RoofFloorArea As Double
        ''' <summary>
        ''' There are nine slots per part, from index 0 (basement) to index 8 (seventh floor).
        ''' Heights and Perimeters use the same indexing, so slot s of each array describes the same
        ''' storey.
        ''' </summary>
        Public Areas() As Double
        Public Heights() As Double
        Public Perimeters() As Double
    End Structure

    ''' <summary>
    ''' Returns three parts in a fixed order: main, Extension 1, Extension 2. Each call builds new
    ''' arrays, so the two loops in CalculateRDSAP2009 each get their own copy. Parts with no floor
    ''' area are still returned, and the callers skip them.
    ''' </summary>
    Private Function RdParts(ByVal r As RdSAP2009Data) As RdPart()
        Dim p(2) As RdPart
        ' CalculateRDSAP2009 matches these Name strings exactly in its Select Case blocks.
        ' Changing a name stops that part's wall, ground floor and roof indexes from being
        ' recorded, and RDCalculateEnergyBanding reads those indexes.
        p(0).Name = "Main Property" : p(0).AgeBand = Left(r.AgeBandMain, 1)
        p(0).WallConstruction = r.WallConstructionMain : p(0).WallInsulation = r.WallInsulationMain
        p(0).RoofConstruction = r.RoofConstructionMain : p(0).RoofInsulationType = r.RoofInsulationTypeMain : p(0).RoofInsulationThickness = r.RoofInsulationThicknessMain
        p(0).RoofExtraInsulation = r.RoofInsulationExtraMain : p(0).RoofRoomsType = r.RoomsInRoofInsulationTypeMain : p(0).RoofRoomsThickness = r.RoomsInRoofInsulationThicknessMain
        p(0).FloorConstruction = r.GroundFloorConstruction : p(0).FloorInsulation = r.GroundFloorInsulation : p(0).RoofFloorArea = r.RoofFloorArea
        p(0).Areas = {r.BasementFloorArea, r.GroundFloorArea, r.FirstFloorArea, r.SecondFloorArea, r.ThirdFloorArea, r.FourthFloorArea, r.FifthFloorArea, r.SixthFloorArea, r.SeventhFloorArea}
        p(0).Heights = {r.BasementFloorHeight, r.GroundFloorHeight, r.FirstFloorHeight, r.SecondFloorHeight, r.ThirdFloorHeight, r.FourthFloorHeight, r.FifthFloorHeight, r.SixthFloorHeight, r.SeventhFloorHeight}
        p(0).Perimeters = {r.BasementFloorPerimeter, r.GroundFloorPerimeter, r.FirstFloorPerimeter, r.SecondFloorPerimeter, r.ThirdFloorPerimeter, r.FourthFloorPerimeter, r.FifthFloorPerimeter, r.SixthFloorPerimeter, r.SeventhFloorPerimeter}
        p(1).Name = "Extension 1" : p(1).AgeBand = Left(r.AgeBandExtension, 1)
        p(1).WallConstruction = r.WallConstructionExtension : p(1).WallInsulation = r.WallInsulationExtension
        p(1).RoofConstruction = r.RoofConstructionExtension : p(1).RoofInsulationType = r.RoofInsulationTypeExtension : p(1).RoofInsulationThickness = r.RoofInsulationThicknessExtension
        p(1).RoofExtraInsulation = r.RoofInsulationExtraExtension : p(1).RoofRoomsType = r.RoomsInRoofInsulationTypeExtension : p(1).RoofRoomsThickness = r.RoomsInRoofInsulationThicknessExtension
        p(1).FloorConstruction = r.GroundFloorConstructionExtension : p(1).FloorInsulation = r.GroundFloorInsulationExtension : p(1).RoofFloorArea = r.RoofFloorAreaExtension
        ' Extensions have no basement, so slot 0 is always zero. The ground floor of an extension
        ' is therefore taken from slot 1.
        p(1).Areas = {0, r.GroundFloorAreaExtension, r.FirstFloorAreaExtension, r.SecondFloorAreaExtension, r.ThirdFloorAreaExtension, r.FourthFloorAreaExtension, r.FifthFloorAreaExtension, r.SixthFloorAreaExtension, r.SeventhFloorAreaExtension}
        p(1).Heights = {0, r.GroundFloorHeightExtension, r.FirstFloorHeightExtension, r.SecondFloorHeightExtension, r.ThirdFloorHeightExtension, r.FourthFloorHeightExtension, r.FifthFloorHeightExtension, r.SixthFloorHeightExtension, r.SeventhFloorHeightExtension}
        p(1).Perimeters = {0, r.GroundFloorPerimeterExtension, r.FirstFloorPerimeterExtension, r.SecondFloorPerimeterExtension, r.ThirdFloorPerimeterExtension, r.FourthFloorPerimeterExtension, r.FifthFloorPerimeterExtension, r.SixthFloorPerimeterExtension, r.SeventhFloorPerimeterExtension}
        p(2).Name = "Extension 2" : p(2).AgeBand = Left(r.AgeBandExtension2, 1)
        p(2).WallConstruction = r.WallConstructionExtension2 : p(2).WallInsulation = r.WallInsulationExtension2
        p(2).RoofConstruction = r.RoofConstructionExtension2 : p(2).RoofInsulationType = r.RoofInsulationTypeExtension2 : p(2).RoofInsulationThickness = r.RoofInsulationThicknessExtension2
        p(2).RoofExtraInsulation = r.RoofInsulationExtraExtension2 : p(2).RoofRoomsType = r.RoomsInRoofInsulationTypeExtension2 : p(2).RoofRoomsThickness = r.RoomsInRoofInsulationThicknessExtension2
        p(2).FloorConstruction = r.GroundFloorConstructionExtension2 : p(2).FloorInsulation = r.GroundFloorInsulationExtension2 : p(2).RoofFloorArea = r.RoofFloorAreaExtension2
        p(2).Areas = {0, r.GroundFloorAreaExtension2, r.FirstFloorAreaExtension2, r.SecondFloorAreaExtension2, r.ThirdFloorAreaExtension2, r.FourthFloorAreaExtension2, r.FifthFloorAreaExtension2, r.SixthFloorAreaExtension2, r.SeventhFloorAreaExtension2}
        p(2).Heights = {0, r.GroundFloorHeightExtension2, r.FirstFloorHeightExtension2, r.SecondFloorHeightExtension2, r.ThirdFloorHeightExtension2, r.FourthFloorHeightExtension2, r.FifthFloorHeightExtension2, r.SixthFloorHeightExtension2, r.SeventhFloorHeightExtension2}
        p(2).Perimeters = {0, r.GroundFloorPerimeterExtension2, r.FirstFloorPerimeterExtension2, r.SecondFloorPerimeterExtension2, r.ThirdFloorPerimeterExtension2, r.FourthFloorPerimeterExtension2, r.FifthFloorPerimeterExtension2, r.SixthFloorPerimeterExtension2, r.SeventhFloorPerimeterExtension2}
        Return p
    End Function

    ''' <summary>Living area fraction from the number of habitable rooms (SAP 2009 Table 27).</summary>
    Public Shared Function LivingAreaFraction(ByVal intRooms As Integer) As Double
        ' The index is the room count minus one. Counts of 14 or more all read the last entry.
        Dim aFraction() As Double = {0.75, 0.5, 0.3, 0.25, 0.21, 0.18, 0.16, 0.14, 0.13, 0.12, 0.11, 0.1, 0.1, 0.09}
        ' Zero or negative room counts are treated as one room, which gives 0.75.
        If intRooms < 1 Then intRooms = 1
        ' For example, 4 rooms reads index 3, giving 0.25. 20 rooms is clamped to 14 and reads
        ' index 13, giving 0.09.
        Return aFraction(Math.Min(intRooms, aFraction.Length) - 1)
    End Function

    ''' <summary>Cylinder volume of an RdSAP cylinder size (Table S12 sizes).</summary>
    Public Shared Function CylinderVolume(ByVal strCylinderSize As String) As Double
        ' Matches are case-insensitive substrings, tested in this order. A size text containing
        ' both Normal and Large therefore gives 110.
        If InStr(1, strCylinderSize, "Normal", CompareMethod.Text) > 0 Then Return 110
        If InStr(1, strCylinderSize, "Medium", CompareMethod.Text) > 0 Then Return 160
        If InStr(1, strCylinderSize, "Large", CompareMethod.Text) > 0 Then Return 210
        ' Otherwise the leading number of the text is used, so "120 litres" gives 120. Text that
        ' starts with no number, such as "None", gives 0, and callers treat 0 as no cylinder.
        Return Val(strCylinderSize)
    End Function

    ''' <summary>Window U and g of RdSAP glazing by when the double glazing was installed (Table S10).</summary>
    Public Shared Sub GlazingValues(ByVal strInstalled As String, ByVal fDouble As Boolean, ByRef dblU As Double, ByRef dblG As Double)
        ' For single glazing, strInstalled is not read. The caller passes Nothing in that case.
        If Not fDouble Then
            dblU = 4.8 : dblG = 0.85
        ElseIf InStr(1, strInstalled, "2002", CompareMethod.Text) > 0 And InStr(1, strInstalled, "before", CompareMethod.Text) = 0 And InStr(1, strInstalled, "pre", CompareMethod.Text) = 0 Then
            dblU = 2.0 : dblG = 0.72
        Else
            ' Every other double-glazed installation text, including an empty one, gets these
            ' older values.
            dblU = 3.1 : dblG = 0.76
        End If
    End Sub

    ''' <summary>Seasonal efficiency of the main system when no product value is held (SAP 2009 Tables 4a/4b, by code group).</summary>
    Private Function DefaultEfficiency(ByVal lngCode As Long, ByVal fCondensing As Boolean) As Double
        ' The first Case that matches wins. Any code outside the listed ranges gets 100.
        ' fCondensing only changes the result for codes 101 to 199.
        Select Case lngCode
            Case 101 To 199 : Return If(fCondensing, 84, 70)
            Case 201 To 227 : Return 250
            ' Community boiler codes take the shared dblEfficiencyCommunityBoilers value instead
            ' of a fixed number.
            Case 301 To 310 : Return dblEfficiencyCommunityBoilers
            Case 401 To 499, 191 To 199 : Return 100
            Case 501 To 527 : Return 70
            Case 601 To 699 : Return 63
            Case Else : Return 100
        End Select
    End Function

    ''' <summary>
    ''' Builds a new objData from the reduced survey, rates it with CalculateSAP2009 and copies the
    ''' results back. It also stores wall and roof U-values, roof areas and envelope indexes that
    ''' RDCalculateEnergyBanding later reads, so banding has to follow this call. Returns False with
    ''' ErrorMessage set when the dwelling has no usable floor area. Otherwise it returns the
    ''' worksheet's result.
    ''' </summary>
    Public Function CalculateRDSAP2009(ByRef objRdData As RdSAP2009Data, ByRef objData As SAP2009Data, ByRef objCalc As SAP2009Calc, ByVal intCalculationType As sapCalculationType, ByVal fShowErrorMessage As Boolean, ByVal dblSolarVolume As Double, ByVal strWaterHeatingFuel As String) As Boolean
        Dim r As RdSAP2009Data = objRdData
        CalculateRDSAP2009_Initialise()
        objData = New SAP2009Data
        ErrorMessage = ""

        objData.SAPSystem = SAP_SYSTEM_EXISTING
        objData.Region = r.Region
        objData.ITRegion = r.Region2
        objData.DwellingType1 = r.DwellingType1
        objData.DwellingType2 = r.DwellingType2
        objData.SurveyDate = r.SurveyDate
        objData.WelshEPC = r.WelshEPC
        objData.TransactionType = r.TransactionType
        objData.RPD = r.RPD
        objData.NoOfStoreys = r.NoOfStoreys

        '--- Dimensions, walls, roofs and floors of each part
        Dim dblTFA As Double = 0, dblPratio As Double = 1, dblAratio As Double = 1
        Dim dblWallAreaTotal As Double = 0, dblAU As Double = 0
        Dim intIndex As Integer
        ' Option Compare Text makes these tests case-insensitive. Flats and maisonettes take their
        ' floor position from BlockFloorType, skip the roof when another dwelling is above, and
        ' get one door instead of two.
        Dim fFlat As Boolean = r.DwellingType1 = "Flat" Or r.DwellingType1 = "Maisonette"
        ' The main part is processed first, then the extensions. dblTFA starts at zero and is
        ' built up only through RDConvertToInternalDimensions, across all parts.
        For Each part As RdPart In RdParts(r)
            ' A part with no floor area at any level adds no envelopes, and its wall and ground
            ' floor indexes are not set here.
            If part.Areas.Sum() <= 0 Then Continue For
            Dim dblThickness As Double = RDCalculateWallThickness(r.Region, part.AgeBand, part.WallConstruction, part.WallInsulation)
            Dim dblWallArea As Double = 0
            Dim intStoreys As Integer = 0
            For s As Integer = 0 To part.Areas.Length - 1
                If part.Areas(s) <= 0 Then Continue For
                ' A missing or zero storey height defaults to 2.5 m.
                Dim dblHeight As Double = If(part.Heights(s) > 0, part.Heights(s), 2.5)
                ' intStoreys counts only storeys that have area. A main part with a basement and a
                ' ground floor numbers them 0 and 1, while an extension's ground floor is storey
                ' 0.
                RDAddInternalFloor(objData, intIndex, part.Name & " Floor " & s, intStoreys, intStoreys + 1, part.Areas(s), dblHeight, part.Perimeters(s))
                RDConvertToInternalDimensions(objData, r, intStoreys, intStoreys + 1, dblTFA, dblPratio, dblAratio, dblThickness, part.Perimeters(s), part.Areas(s))
                ' Gross wall area grows by perimeter times height for each storey, using the
                ' perimeter of the envelope at intEnvCount. For example, a 30 m perimeter with 2.5
                ' m storeys gives 75 m² for the lowest storey, and a second storey adds 82.5 m²,
                ' for 157.5 m².
                dblWallArea += objData.Envelopes(intEnvCount).Perimeter * (dblHeight + If(intStoreys > 0, dblFloorDepth, 0))
                intStoreys += 1
            Next
            ' The room in roof is placed at storey intStoreys, one above the last storey counted
            ' for this part.
            If part.RoofFloorArea > 0 Then RDAddRoofFloor(objData, intIndex, part.Name & " Room in Roof", part.AgeBand, intStoreys, part.RoofFloorArea, dblTFA)

            ' External wall, less any alternative wall of the main part.
            RDAddExternalWall(objData, intIndex, part.Name & " Walls", r.Region, part.AgeBand, part.WallConstruction, part.WallInsulation)
            Dim intWall As Integer = intIndex
            ' The banding finds each wall and ground floor through its envelope index.
            Select Case part.Name
                ' The wall U-value is also written back into the reduced data, for the banding
                ' descriptions.
                Case "Main Property" : intWall1Index = intWall : objRdData._WallUValueMain = objData.Envelopes(intWall).UValue
                Case "Extension 1" : intWall1ExtensionIndex = intWall : objRdData._WallUValueExtension = objData.Envelopes(intWall).UValue
                Case "Extension 2" : intWall1Extension2Index = intWall : objRdData._WallUValueExtension2 = objData.Envelopes(intWall).UValue
            End Select
            ' Only the main part can have an alternative wall, and only when its stated area is
            ' above zero.
            If part.Name = "Main Property" And r.WallAreaAlt > 0 Then
                RDAddExternalWall(objData, intWall1AltIndex, "Alternative Wall", r.Region, part.AgeBand, r.WallConstructionAlt, r.WallInsulationAlt)
                objRdData._WallUValueAlt = objData.Envelopes(intWall1AltIndex).UValue
                intIndex = intWall1AltIndex
                ' The alternative wall takes its stated area, capped at the part's gross wall
                ' area, and the main wall keeps the rest. With 157.5 m² of gross wall, a 40 m²
                ' alternative leaves 117.5 m². A 200 m² alternative takes all 157.5 m² and leaves
                ' 0.
                objData.Envelopes(intIndex).Area = Math.Min(r.WallAreaAlt, dblWallArea)
                dblWallArea -= objData.Envelopes(intIndex).Area
            End If
            objData.Envelopes(intWall).Area = dblWallArea
            ' Because this runs after the split, dblWallAreaTotal excludes the alternative wall.
            ' The typical window area is later adjusted against this total.
            dblWallAreaTotal += dblWallArea

            ' Ground floor, unless another dwelling or heated space is below.
            Dim dblGroundArea As Double = If(part.Areas(0) > 0, part.Areas(0), part.Areas(1))
            Dim dblGroundPerimeter As Double = If(part.Areas(0) > 0, part.Perimeters(0), part.Perimeters(1))
            ' Houses are always treated as standing on a ground floor. Flats use the floor
            ' position of their block.
            Dim strFloorPosition As String = If(fFlat, r.BlockFloorType, "Ground Floor")
            ' No floor envelope is added in two cases: the part has neither a basement nor a
            ' ground storey, or the position mentions another dwelling or heated space below. In
            ' both cases the part's ground floor index stays unset.
            If dblGroundArea > 0 And Not Contains(strFloorPosition, "Another Dwelling Below") And Not Contains(strFloorPosition, "Above Heated Space") Then
                Dim strThickness As String = Nothing, dblFloorU As Double = 0, strFloorType As String = Nothing
                ' The U-value lookup gets the area and perimeter scaled by dblAratio and
                ' dblPratio. The envelope below stores the same scaled values, so the U-value and
                ' the stored geometry match.
                RDCalculateGroundFloorValues(r.Region, part.AgeBand, strFloorPosition, part.FloorConstruction, part.FloorInsulation, strThickness, dblGroundArea * dblAratio, dblGroundPerimeter * dblPratio, dblThickness, dblFloorU, strFloorType)
                Dim objFloor As SAP2009Data_Envelopes
                ' Positions that mention Exposed or Unheated become exposed floors. All other
                ' positions stay ground floors.
                objFloor.EnvelopeTypeCode = If(Contains(strFloorPosition, "Exposed") Or Contains(strFloorPosition, "Unheated"), sapEnvelopeType.sapEnvelopeType_ExposedFloor, sapEnvelopeType.sapEnvelopeType_GroundFloor)
                objFloor.Name = part.Name & " Ground Floor"
                objFloor.Area = dblGroundArea * dblAratio
                objFloor.Perimeter = dblGroundPerimeter * dblPratio
                objFloor.UValue = dblFloorU
                RDAddEnvelope(objData, objFloor)
                ' Only the main part decides the dwelling's FloorType.
                If part.Name = "Main Property" Then objData.FloorType = strFloorType
                Select Case part.Name
                    ' Read straight after RDAddEnvelope, so the index names the slot of the floor
                    ' that was just added.
                    Case "Main Property" : intGroundFloorIndex = intEnvCount
                    Case "Extension 1" : intGroundFloorExtensionIndex = intEnvCount
                    Case "Extension 2" : intGroundFloorExtension2Index = intEnvCount
                End Select
            End If
        Next
        ' Checked only after every part has been converted, because dblTFA accumulates across
        ' parts. The window area and living area further down are both derived from it.
        If dblTFA <= 0 Then
            ErrorMessage = "No floor area has been entered."
            ErrorFieldNameRDSAP = "GroundFloorArea"
            If fShowErrorMessage Then InfoMessage(ErrorMessage)
            Return False
        End If

        '--- Windows and doors
        Dim dblDGArea As Double = 0, dblSGArea As Double = 0
        Dim fTriple, fDouble, fSecondary As Boolean
        ' Only the two "Much" choices list each window individually. Every other choice derives
        ' the window area from TFA.
        If r.WindowAreaMain = "Much Less than Typical" Or r.WindowAreaMain = "Much Greater than Typical" Then
            Dim aTypes() As String = {r.WindowType1, r.WindowType2, r.WindowType3, r.WindowType4, r.WindowType5, r.WindowType6, r.WindowType7, r.WindowType8, r.WindowType9, r.WindowType10, r.WindowType11, r.WindowType12}
            Dim aAreas() As Double = {r.WindowArea1, r.WindowArea2, r.WindowArea3, r.WindowArea4, r.WindowArea5, r.WindowArea6, r.WindowArea7, r.WindowArea8, r.WindowArea9, r.WindowArea10, r.WindowArea11, r.WindowArea12}
            Dim aRoof() As Boolean = {r.Rooflight1, r.Rooflight2, r.Rooflight3, r.Rooflight4, r.Rooflight5, r.Rooflight6, r.Rooflight7, r.Rooflight8, r.Rooflight9, r.Rooflight10, r.Rooflight11, r.Rooflight12}
            ' Up to twelve windows are read. Empty entries are skipped but keep their numbering,
            ' so the third entry is always named "Window 3".
            For w As Integer = 0 To 11
                If aAreas(w) <= 0 Then Continue For
                ' Only the first character of the window type is passed. The glazing flags and the
                ' running double, secondary and area-times-U totals go to every call.
                RDAddWindowNonTypical(objData, intIndex, "Window " & (w + 1), Left(aTypes(w), 1), aRoof(w), aAreas(w), fTriple, fDouble, fSecondary, dblDGArea, dblSGArea, dblAU)
                ' RDAdjustRoofArea finds each roof light through its window index.
                Select Case w
                    Case 0 : intWindow1Index = intIndex
                    Case 1 : intWindow2Index = intIndex
                    Case 2 : intWindow3Index = intIndex
                    Case 3 : intWindow4Index = intIndex
                    Case 4 : intWindow5Index = intIndex
                    Case 5 : intWindow6Index = intIndex
                    Case 6 : intWindow7Index = intIndex
                    Case 7 : intWindow8Index = intIndex
                    Case 8 : intWindow9Index = intIndex
                    Case 9 : intWindow10Index = intIndex
                    Case 10 : intWindow11Index = intIndex
                    Case 11 : intWindow12Index = intIndex
                End Select
            Next
        Else
            ' The typical area comes from dwelling type, main age band and TFA. "More than
            ' Typical" then scales it by 1.25 and "Less than Typical" by 0.75, so 20 m² becomes 25
            ' m² or 15 m².
            Dim dblWindowArea As Double = RDCalculateWindowArea(r.DwellingType1, Left(r.AgeBandMain, 1), dblTFA)
            If r.WindowAreaMain = "More than Typical" Then dblWindowArea *= 1.25
            If r.WindowAreaMain = "Less than Typical" Then dblWindowArea *= 0.75
            ' The area is split by the double-glazed percentage: 20 m² at 60 percent gives 12 m²
            ' double glazed and 8 m² for the rest.
            Dim dblArea1 As Double = dblWindowArea * r.DoubleGlazingPercentageMain / 100
            Dim dblArea2 As Double = dblWindowArea - dblArea1
            ' Receives both shares after the split, together with the total main wall area.
            RDAdjustWindowArea(dblWindowArea, dblWallAreaTotal, r.DoubleGlazingPercentageMain, dblArea1, dblArea2)
            Dim dblU As Double, dblG As Double
            ' Either share may be zero, in which case no window of that kind is added. fDouble
            ' stays False unless a double-glazed share is added.
            If dblArea1 > 0 Then
                GlazingValues(r.DoubleGlazingInstalledMain, True, dblU, dblG)
                RDAddWindowTypical(objData, intWindow1Index, "Double Glazed Windows", lngGlazingCodeDoubleGlazedUPVC, dblU, dblG, dblArea1)
                fDouble = True
            End If
            If dblArea2 > 0 Then
                ' The remaining share becomes secondary glazing at a fixed U of 2.4 and g of 0.76
                ' when ApplySecondaryGlazing is set. Otherwise it becomes single glazing with the
                ' values from GlazingValues.
                If r.ApplySecondaryGlazing Then
                    RDAddWindowTypical(objData, intWindow2Index, "Secondary Glazed Windows", lngGlazingCodeSecondaryGlazedUPVC, 2.4, 0.76, dblArea2)
                Else
                    GlazingValues(Nothing, False, dblU, dblG)
                    RDAddWindowTypical(objData, intWindow2Index, "Single Glazed Windows", lngGlazingCodeSingleGlazedWood, dblU, dblG, dblArea2)
                End If
            End If
        End If
        ' Roofs over the largest floor of each part (after the windows, so roof lights come off
        ' their area), unless another dwelling is above.
        For Each part As RdPart In RdParts(r)
            If part.Areas.Sum() <= 0 Then Continue For
            ' The roof covers the part's largest storey, scaled by the dblAratio left by the last
            ' conversion. Storeys of 50 m² and 40 m² therefore give 50 m² before scaling.
            Dim dblRoofArea As Double = part.Areas.Max() * dblAratio
            ' An empty roof construction gives no roof for any dwelling. Flats and maisonettes
            ' also skip the roof when the construction mentions another dwelling above.
            If Not (fFlat And Contains(part.RoofConstruction, "Another Dwelling Above")) And part.RoofConstruction <> vbNullString Then
                ' The first argument tells the U-value lookup whether this part has a room in
                ' roof.
                Dim dblRoofU As Double = RDCalculateRoofUValue(part.RoofFloorArea > 0, "Ceiling", part.RoofConstruction, part.RoofInsulationType, part.RoofInsulationThickness, part.AgeBand, r.Region, part.RoofExtraInsulation)
                ' RDAdjustRoofArea reduces the area passed in by the part's roof lights, which it
                ' finds through the window indexes recorded above.
                RdAddRoof(objData, intIndex, part.Name & " Roof", RDAdjustRoofArea(r, objData, dblRoofArea, part.Name), dblRoofU)
                ' Pitched constructions are given the pitched roof type after the envelope has
                ' been added.
                If Contains(part.RoofConstruction, "Pitched") Then objData.Envelopes(intIndex).EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_PitchedRoof
                ' The banding describes each roof from its area and U-value in the reduced data.
                Select Case part.Name
                    ' The stored roof area is the adjusted envelope area, not the gross storey
                    ' area.
                    Case "Main Property" : objRdData._RoofArea = objData.Envelopes(intIndex).Area : objRdData._RoofUValue = dblRoofU
                    Case "Extension 1" : objRdData._RoofAreaExtension = objData.Envelopes(intIndex).Area : objRdData._RoofUValueExtension = dblRoofU
                    Case "Extension 2" : objRdData._RoofAreaExtension2 = objData.Envelopes(intIndex).Area : objRdData._RoofUValueExtension2 = dblRoofU
                End Select
            End If
        Next

        ' Each door is 1.85 m² with U 3.0. A house gets 3.7 m² of door area in total, a flat 1.85
        ' m².
        Dim intDoors As Integer = If(fFlat, 1, 2)
        For d As Integer = 1 To intDoors
            Dim objDoor As SAP2009Data_Openings
            objDoor.OpeningTypeCode = sapOpeningType.sapOpeningType_Door
            objDoor.Name = "Door " & d
            objDoor.ConstructionCode = lngGlazingCodeWoodenDoor
            objDoor.OrientationCode = lngOrientationNA
            objDoor.Width = 1.0 : objDoor.Height = dblDoorArea : objDoor.Area = dblDoorArea
            objDoor.UValue = dblDoorUValue
            objDoor.OverhangRatio = "None"
            ' The counter is raised before the array is resized, so each door goes into the new
            ' last slot.
            intOpeningCount += 1
            ReDim Preserve objData.Openings(intOpeningCount)
            objData.Openings(intOpeningCount) = objDoor
        Next
        ' Records the last door's index once every door has been added.
        intDoorIndex = intOpeningCount

        '--- Ventilation
        objData.NoOfChimneysOther = r.NoOfOpenChimneys
        objData.PercentDraughtStripped = r._PercentDraughtStripped
        objData.VentilationType = r.VentilationType
        ' Only the main wall construction decides the structure: any construction mentioning
        ' Timber counts as timber frame.
        objData.WallStructure = If(Contains(r.WallConstructionMain, "Timber"), "Timber frame", "Masonry")
        ' Detached dwellings get 0 sheltered sides, semi-detached and end-terrace get 1, and every
        ' other type, including an empty one, gets 2.
        Select Case r.DwellingType2
            Case "Detached" : objData.NoOfShelteredSides = 0
            Case "Semi-Detached", "End-Terrace" : objData.NoOfShelteredSides = 1
            Case Else : objData.NoOfShelteredSides = 2
        End Select
        ' For example, 5 rooms gives a fraction of 0.21, so a 90 m² TFA has an 18.9 m² living
        ' area.
        objData.LivingRoomArea = LivingAreaFraction(r.NoOfRooms) * dblTFA
        objData.NoOfHabitableRooms = r.NoOfRooms
        objData.PercentLowEnergyLights = r.LELPercentage
        objData.NoOfLights = 0
        ' With no outlets counted the worksheet rates the percentage; the lodgement counts the low energy ones.
        objData.NoOfLowEnergyLights = r.NoOfLEL

        '--- Main heating
        objData.PrimaryHeatingType = r.PrimaryHeatingType1
        objData.PrimaryHeatingFuel = r.PrimaryHeatingType2
        objData.BoilerSelect = r.BoilerSelect
        objData.BoilerCode = r.BoilerCode
        objData.HeatingCodePrimary = r.HeatingCodePrimary
        objData.EmitterType = r.PrimaryHeatingEmitterType
        objData.HeatingSystemControlType = r.PrimaryHeatingControlType
        ' Appendix S: a boiler is interlocked when a room thermostat switches it off, and with a
        ' cylinder, a cylinder thermostat too.
        Dim strControl As String = r.PrimaryHeatingControlType
        ' The first half needs a room thermostat (and not "no room thermostat") or zone control.
        ' The second half needs one of three things: a cylinder thermostat, a cylinder size that
        ' yields no volume, or water heated from a combi.
        objData.BoilerInterlock = ((Contains(strControl, "room thermostat") And Not Contains(strControl, "no room thermostat")) Or Contains(strControl, "zone control")) _
            And (r.CylinderStatPresent Or CylinderVolume(r.CylinderSize) <= 0 Or IsWH_FromCombi(r.WaterHeatingType))
        objData.FlueType = r.FlueType
        objData.FanAssistedPresent = r.FanAssistedPresent
        objData.PrimaryHeatingGroup = r.PrimaryHeatingGroup
        objData.NoOfHeatingSystems = HeatingSystem_Single
        ' A product efficiency above zero is used as given. Otherwise the default for the heating
        ' code applies; for example, code 150 gives 84 if condensing and 70 if not.
        objData.BoilerEfficiency = If(r.BoilerEfficiency > 0, r.BoilerEfficiency, DefaultEfficiency(r.HeatingCodePrimary, r.CondensingBoiler))
        ' The tariff is kept in the shared strElectricityTariff as well as on objData.
        strElectricityTariff = RDGetElectricityTariff(r.MeterType, r.BoilerSelect, r.PrimaryHeatingType3, r.PrimaryHeatingType4)
        objData.ElectricityTariff = strElectricityTariff
        If RDIsCommunity(r.PrimaryHeatingType1) Then
            ' A heat pump is tested first, so it wins over any CHP text or fraction. A positive
            ' CHP fraction alone is enough to mark CHP.
            If Contains(r.PrimaryHeatingType1, "heat pump") Then
                objData.CommunityHeatingSource1 = HeatSource_HeatPump
            ElseIf Contains(r.PrimaryHeatingType1, "CHP") Or r.CHPfraction > 0 Then
                objData.CommunityHeatingSource1 = HeatSource_CHP
            Else
                objData.CommunityHeatingSource1 = HeatSource_Boilers
            End If
            ' The CHP fuel is used when it is given and is not N/A; otherwise the main heating
            ' fuel is used.
            objData.CommunityHeatingFuel1 = If(r.CHPFuel <> vbNullString And r.CHPFuel <> s_NA, r.CHPFuel, r.PrimaryHeatingType2)
            objData.CommunityHeatingFraction1 = 1
            objData.CommunityHeatingSource2 = HeatSource_None : objData.CommunityHeatingSource3 = HeatSource_None : objData.CommunityHeatingSource4 = HeatSource_None : objData.CommunityHeatingSource5 = HeatSource_None
            ' A CHP scheme gives the form's share of the heat at its efficiencies; boilers on the main fuel give the rest.
            If objData.CommunityHeatingSource1 = HeatSource_CHP And r.CHPfraction > 0 Then
                ' A fraction of 0.4 gives 0.4 from CHP and 0.6 from boilers. A fraction of 1
                ' leaves the second source as None with a fraction of 0.
                objData.CommunityHeatingFraction1 = r.CHPfraction : objData.CommunityHeatingEfficiency1 = r.CHPHeatEfficiency : objData.CHPElectricalEfficiency1 = r.CHPElectricalEfficiency
                objData.CommunityHeatingSource2 = If(r.CHPfraction < 1, HeatSource_Boilers, HeatSource_None) : objData.CommunityHeatingFuel2 = r.PrimaryHeatingType2 : objData.CommunityHeatingFraction2 = 1 - r.CHPfraction
            End If
            objData.MainsDistributionType = r.MainsDistributionType
            objData.CommunityHeatingControlType = r.PrimaryHeatingControlType
        End If

        '--- Secondary heating
        If r.SecondaryHeatingType1 <> vbNullString And r.SecondaryHeatingType1 <> "None" Then
            objData.SecondaryHeatingType = r.SecondaryHeatingType1
            objData.SecondaryHeatingSubType = r.SecondaryHeatingType2
            objData.SecondaryHeatingFuel = r.SecondaryHeatingType1
            ' Electric secondary heaters get 100 percent efficiency; every other secondary fuel
            ' gets 63.
            objData.GasFireEfficiency = If(IsMH_Fuel_Electric(r.SecondaryHeatingType1), 100, 63)
        Else
            objData.SecondaryHeatingType = "None"
        End If

        '--- Water heating
        objData.HotWaterHeatingType = r.WaterHeatingType
        objData.HeatingCodeWater = r.HeatingCodeWater
        objData.ElectricImmersionOffPeak = r.ElectricImmersionOffPeak
        ' A water heating fuel passed in by the caller overrides the one in the reduced data.
        objData.WaterHeatingFuel = If(strWaterHeatingFuel <> vbNullString, strWaterHeatingFuel, r.WaterHeatingFuel)
        ' A cylinder is present unless the size is empty, is "None", or contains "No " (including
        ' the trailing space).
        objData.CylinderPresent = r.CylinderSize <> vbNullString And r.CylinderSize <> "None" And Not Contains(r.CylinderSize, "No ")
        objData.HotWaterVolume = TB_SOURCE_OTHER
        ' A solar volume above zero replaces the cylinder size. Otherwise "Medium" gives 160
        ' litres.
        objData.OtherHotWaterVolume = If(dblSolarVolume > 0, dblSolarVolume, CylinderVolume(r.CylinderSize))
        ' Any insulation type that mentions Jacket is a loose jacket. Every other value, including
        ' an empty one, is treated as factory fitted.
        objData.HotWaterInsulationType = If(Contains(r.CylinderInsulationType, "Jacket"), "Loose jacket", "Factory fitted")
        objData.HotWaterInsulationThickness = r.CylinderInsulationThickness
        objData.CylinderStatPresent = r.CylinderStatPresent
        objData.SolarHeatingPresent = r.SolarHeatingPresent
        ' A solar water heater is the one measure N fits (SAP2009Outputs.CalculateImprovementMeasures):
        ' 3 m² of evacuated tubes, facing south at 30 degrees (the worksheet's defaults) and modestly shaded.
        If r.SolarHeatingPresent Then objData.SolarHeatingArea = 3 : objData.SolarHeatingCollectorType = "Evacuated tube" : objData.SolarHeatingZLCEfficiencyKnown = True : objData.SolarHeatingZLCEfficiency = 0.7 : objData.SolarHeatingCollectorHeatLossKnown = True : objData.SolarHeatingCollectorHeatLoss = SAP_MINIMUM_FLOOR_HEIGHT : objData.SolarHeatingShading = "Modest"
        ' Decided by the first letter of the main age band, checked against the letters H to L.
        objData.PipeInsulationPresent = Contains("HIJKL", Left(r.AgeBandMain, 1))

        '--- Photovoltaics: 0.12 kWp per m² of the stated share of the roof area
        If r.PVPresent Then
            objData.PVPresent = True
            ' A stated PV power above zero is used as it is. Otherwise the power is 0.12 kWp per
            ' m² of the given percentage of the main ground floor area, so 50 percent of 60 m²
            ' gives 3.6 kWp.
            objData.PVPower = If(r._PVPower > 0, r._PVPower, 0.12 * r.PVPercentage / 100 * r.GroundFloorArea)
            objData.PVOrientation = "South"
            objData.PVAngle = "30 degrees"
            objData.PVShading = "None or very little"
        End If

        ' Slot 0 is never filled (RDAddEnvelope); the banding reads each part's index one down (RDAdjustIndexes).
        objData.Envelopes = System.Linq.Enumerable.ToArray(System.Linq.Enumerable.Skip(objData.Envelopes, 1))

        '--- Rate, and copy the results to the reduced data
        Dim fOK As Boolean = CalculateSAP2009(objData, objCalc, intCalculationType, fShowErrorMessage)
        If fOK Then
            objRdData.SAPValue = objData.SAPValue
            objRdData.SAPrating = objData.SAPrating
            objRdData.SAPBand = objData.SAPBand
            objRdData.EIValue = objData.EIValue
            objRdData.EIRating = objData.EIRating
            objRdData.EIBand = objData.EIBand
            objRdData.EnergyCost = objData.EnergyCost
            objRdData.CO2Emissions = objData.CO2Emissions
            ' CO2 per m² is taken from the worksheet calculation object rather than from objData.
            objRdData.CO2EmissionsM2 = objCalc.dblField273
            objRdData.PrimaryEnergy = objData.PrimaryEnergy
            objRdData.PrimaryEnergyM2 = objData.PrimaryEnergyM2
            ' The double-glazing percentage copied back is the surveyed input, not a value derived
            ' from window areas.
            objRdData._DGPercentage = r.DoubleGlazingPercentageMain
        End If
        Return fOK
    End Function

End Class
