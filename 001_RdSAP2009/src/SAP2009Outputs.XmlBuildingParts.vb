Option Compare Text

Imports System.Xml
Imports RdSAP2009.SAP2009Calculations
Imports System.Security.Cryptography

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Writes the conservatory, the main dwelling, up to four extensions and an optional
    ''' alternative wall as sibling elements under whatever element the caller already has open on
    ''' objWriter. Every element started here is also ended here, so the writer is left at the depth
    ''' it was handed over at. XmlWriter emits elements in call order, so moving a call moves the
    ''' element in the output. Because the file uses Option Compare Text, every comparison below
    ''' against s_NA or a survey label ignores case.
    ''' </summary>
    Private Sub PopulateBuildingParts _
        (ByVal objRdData As RdSAP2009Data, ByVal objWriter As XmlWriter, _
        ByVal strPrefix As String, ByVal strNS As String)

        ' The main dwelling is always part 1. Each extension that is written takes the next
        ' number, so the numbers have no gaps even when an earlier extension is absent.
        Dim intBuildingPartNumber As Integer = 1
        ' Floor index within the current building part. It is reset to 0 before each extension is
        ' written.
        Dim intCurrentFloor As Integer = 0

        'Conservatory
        If objRdData.ConservatoryType = "Not Separated" Then
            ' Only a conservatory that is not separated from the dwelling is written. Any other
            ' ConservatoryType produces no conservatory element at all.
            objWriter.WriteStartElement("SAP-Integral-Conservatory", strNS)
            ' The conservatory's children go out in a fixed order of glazing, floor area, glazed
            ' perimeter and room height. The glazing flag is a Boolean, so BooleanToYN turns it
            ' into text before it reaches WriteStartElementString.
            WriteStartElementString(objWriter, strPrefix, strNS, "Double-Glazed", _
                BooleanToYN(objRdData.ConservatoryDoubleGlazed))
            ' ConservatoryArea is passed with no code lookup, unlike the glazing flag and the
            ' height. Any formatting of the number comes only from WriteStartElementString.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Area", _
                objRdData.ConservatoryArea)
            ' The glazed perimeter is also passed raw. Of the conservatory's numeric inputs, only
            ' the height goes through a conversion.
            WriteStartElementString(objWriter, strPrefix, strNS, "Glazed-Perimeter", _
                objRdData.ConservatoryPerimeter)
            ' The conservatory height goes through ConservatoryHeightCode. The floor heights
            ' further down are written as raw values.
            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                ConservatoryHeightCode(objRdData.ConservatoryHeight))
            ' Closing the conservatory here keeps it a sibling that comes before the main
            ' dwelling's SAP-Building-Part, rather than an element that wraps it.
            objWriter.WriteEndElement()
        End If

        'Main building
        objWriter.WriteStartElement("SAP-Building-Part", strNS)
        ' The main dwelling block is unconditional, so part 1 is always present in the output.
        WriteStartElementString(objWriter, strPrefix, strNS, "Building-Part-Number", intBuildingPartNumber)
        ' The main part's Identifier is the fixed text "Main Dwelling". Extensions use
        ' "Extension", or "Extension 1" to "Extension 4", so no two parts written in one call
        ' share an identifier.
        WriteStartElementString(objWriter, strPrefix, strNS, "Identifier", "Main Dwelling")
        ' ConstructionDateCode converts the surveyed age band. The same helper codes every
        ' extension and room-in-roof age band below, so a change to its mapping reaches all of
        ' them.
        WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", ConstructionDateCode(objRdData.AgeBandMain))
        ' Wall-Construction gets only the construction code. The next element reuses the same
        ' construction value as the second input to WallInsulationCode.
        WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Construction", WallConstructionCode(objRdData.WallConstructionMain))
        ' WallInsulationCode also receives the construction, so one insulation label can give
        ' different codes for different wall constructions. Both arguments must come from the same
        ' building part.
        WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Insulation-Type", _
            WallInsulationCode(objRdData.WallInsulationMain, objRdData.WallConstructionMain))
        ' RoofTypeCode combines the roof construction with the roof access value. The access field
        ' reaches the main part's output only through this element.
        WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Construction", _
            RoofTypeCode(objRdData.RoofConstructionMain, objRdData.RoofAccessMain))

        ' The location is written before the thickness branch, so it appears whatever the
        ' insulation type is.
        WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Location", _
            RoofInsulationLocationCode(objRdData.RoofInsulationTypeMain))

        'Rafter insulation in rafters
        If objRdData.RoofInsulationTypeMain = "Between Rafters" Then
            ' With insulation between rafters, Roof-Insulation-Thickness is still written, but
            ' from DistributionLossSource_Unknown rather than the surveyed value. The surveyed
            ' thickness goes into Rafter-Insulation-Thickness instead. Each of the three branches
            ' writes Roof-Insulation-Thickness exactly once.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (DistributionLossSource_Unknown))
            ' The surveyed main thickness is coded with the one-argument
            ' RoofInsulationThicknessCode, the same overload used for the placeholder thickness
            ' just above it.
            WriteStartElementString(objWriter, strPrefix, strNS, "Rafter-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (objRdData.RoofInsulationThicknessMain))

        ElseIf objRdData.RoofInsulationTypeMain = "Flat Roof Insulation" Then
            ' This follows the rafter case, except that the surveyed value is coded with
            ' FlatRoofInsulationThicknessCode.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (DistributionLossSource_Unknown))
            ' In this branch Flat-Roof-Insulation-Thickness takes the place of
            ' Rafter-Insulation-Thickness, so the main part never carries both elements.
            WriteStartElementString(objWriter, strPrefix, strNS, "Flat-Roof-Insulation-Thickness", _
                FlatRoofInsulationThicknessCode _
                    (objRdData.RoofInsulationThicknessMain))

        Else

            ' Only this branch uses the two-argument RoofInsulationThicknessCode, which also
            ' receives the insulation type.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (objRdData.RoofInsulationThicknessMain, objRdData.RoofInsulationTypeMain))
        End If

        ' Opens the floor list. It is closed after the last roof-room floor and before
        ' Floor-Heat-Loss is written.
        objWriter.WriteStartElement("SAP-Floor-Dimensions", strNS)

        ' A basement takes floor 0 and pushes the ground floor up to 1. Without a basement, the
        ' ground floor is 0.
        If objRdData.BasementPresent Then

            ' When a basement is present, its entry is the first child of SAP-Floor-Dimensions.
            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            ' intCurrentFloor still holds its starting value of 0 here, because nothing in this
            ' part has advanced it yet.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)
            ' Floor-Insulation is left out, not written empty, when it does not apply. The
            ' basement entry never carries Floor-Construction.
            If objRdData.BasementFloorInsulation <> s_NA Then
                ' FloorInsulationCode codes the basement insulation the same way it codes the
                ' ground floor's, so both floors share one mapping.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Insulation", _
                FloorInsulationCode(objRdData.BasementFloorInsulation))
            End If
            ' Every floor entry lists perimeter, area and height in this order. The basement's
            ' values are passed without conversion.
            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.BasementFloorPerimeter)
            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.BasementFloorArea)
            ' BasementFloorHeight is written as Room-Height unchanged, unlike the conservatory
            ' height, which goes through ConservatoryHeightCode.
            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.BasementFloorHeight)
            ' The basement entry is closed before the counter moves, so its Floor element keeps
            ' the value 0.
            objWriter.WriteEndElement()

            ' Example: with a basement and NoOfStoreys = 2, the basement is floor 0, the ground
            ' floor is 1 and the first floor is 2.
            intCurrentFloor += 1
        End If

        ' The storey blocks are cumulative: NoOfStoreys = 3 writes the ground, first and second
        ' floors. With 0 storeys and no basement, SAP-Floor-Dimensions is written with no
        ' children.
        If objRdData.NoOfStoreys > 0 Then

            ' Any positive NoOfStoreys writes this entry. A one-storey dwelling therefore gets one
            ' storey entry, plus the basement entry if there is one.
            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            ' The ground floor is numbered 0 without a basement and 1 with one.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            ' Only the ground-floor entry carries Floor-Construction and Floor-Insulation. The
            ' upper floors give perimeter, area and height only.
            If objRdData.GroundFloorConstruction <> s_NA Then
                ' When the ground floor construction equals s_NA, Floor-Construction is left out
                ' rather than coded.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Construction", _
                    FloorConstructionCode(objRdData.GroundFloorConstruction))
            End If

            ' This test is separate from the construction test, so an entry can carry insulation
            ' only, construction only, both or neither.
            If objRdData.GroundFloorInsulation <> s_NA Then
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Insulation", _
                FloorInsulationCode(objRdData.GroundFloorInsulation))
            End If

            ' The ground floor's perimeter, area and height follow whichever optional elements
            ' were written, so their position among the children depends on the two tests above.
            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.GroundFloorPerimeter)
            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.GroundFloorArea)
            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.GroundFloorHeight)
            ' Closes the ground-floor entry. No later main-dwelling floor can carry
            ' Floor-Construction or Floor-Insulation.
            objWriter.WriteEndElement()

            ' Each block advances the counter after closing its element, so the next block gets
            ' the following floor number.
            intCurrentFloor += 1
        End If

        ' The first-floor entry needs at least two storeys. It reads the FirstFloor fields
        ' whatever floor number is written.
        If objRdData.NoOfStoreys > 1 Then

            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            ' The first floor is numbered 1 without a basement and 2 with one.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.FirstFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.FirstFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.FirstFloorHeight)

            ' Closes the first-floor entry, which holds perimeter, area and height only.
            objWriter.WriteEndElement()

            ' Advancing after the close keeps each floor number tied to the entry that was just
            ' opened.
            intCurrentFloor += 1
        End If

        ' Needs at least three storeys. Example: three storeys and no basement give floors 0, 1
        ' and 2, and the last of these comes from the SecondFloor fields.
        If objRdData.NoOfStoreys > 2 Then

            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            ' The second floor is numbered 2 without a basement and 3 with one.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.SecondFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.SecondFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.SecondFloorHeight)

            objWriter.WriteEndElement()

            intCurrentFloor += 1
        End If

        ' Needs at least four storeys. The floor number is 3, or 4 with a basement.
        If objRdData.NoOfStoreys > 3 Then

            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.ThirdFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.ThirdFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.ThirdFloorHeight)

            objWriter.WriteEndElement()

            intCurrentFloor += 1
        End If

        ' Needs at least five storeys. The floor number is 4, or 5 with a basement.
        If objRdData.NoOfStoreys > 4 Then

            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.FourthFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.FourthFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.FourthFloorHeight)

            objWriter.WriteEndElement()

            intCurrentFloor += 1
        End If

        ' Needs at least six storeys. The number is 5 without a basement and 6 with one, so this
        ' is the last main-dwelling entry that the cap of 6 never touches.
        If objRdData.NoOfStoreys > 5 Then

            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.FifthFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.FifthFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.FifthFloorHeight)

            objWriter.WriteEndElement()

            ' After this increment the counter is 6 without a basement and 7 with one. The cap in
            ' the next block deals with the second case.
            intCurrentFloor += 1
        End If

        'Roof room floors (originally confined to loft floors, but extended to others)

        If objRdData.NoOfStoreys > 6 Then

            ' Floor numbers are capped at 6. With a basement and 7 storeys, the ground to fifth
            ' floors take 1 to 6 and the counter reaches 7. Both this floor and the next are then
            ' written as floor 6. Without a basement, this floor is 6 and only the seventh floor
            ' is capped.
            If (intCurrentFloor > 6) Then intCurrentFloor = 6

            ' The cap changes only the number in the Floor element. Perimeter, area and height
            ' still come from the SixthFloor fields.
            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.SixthFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.SixthFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.SixthFloorHeight)

            ' Closes the sixth-floor entry before the counter moves, matching every block above.
            objWriter.WriteEndElement()
            ' After this step the counter can be 7, and the next block caps it back to 6.
            intCurrentFloor += 1
        End If

        ' Needs at least eight storeys. The SeventhFloor fields are the last storey fields read,
        ' so any NoOfStoreys above 8 writes no more entries than 8 does.
        If objRdData.NoOfStoreys > 7 Then

            ' The same cap of 6 applies here. The counter is at least 7 at this point, so this
            ' floor is always written as 6.
            If (intCurrentFloor > 6) Then intCurrentFloor = 6

            objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

            WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                objRdData.SeventhFloorPerimeter)

            WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                objRdData.SeventhFloorArea)

            WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                objRdData.SeventhFloorHeight)

            objWriter.WriteEndElement()
            ' The value this increment leaves is never read, because the counter is set back to 0
            ' before the first extension is handled.
            intCurrentFloor += 1
        End If

        ' Closes SAP-Floor-Dimensions. Floor-Heat-Loss and any room-in-roof follow it, still
        ' inside the building part.
        objWriter.WriteEndElement()

        'Ground floor
        WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Heat-Loss", _
            HeatLossFloorCode(objRdData.GroundFloorType))

        ' Main building room-in-roof
        If objRdData.AgeBandRoof <> s_NA Then
            ' A room-in-roof is written only when its age band is set. Any value other than s_NA
            ' counts as present.
            objWriter.WriteStartElement("SAP-Room-In-Roof", strNS)
            ' The room-in-roof floor area comes from RoofFloorArea, a field separate from the
            ' storey areas written above, and is passed without conversion.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Area", objRdData.RoofFloorArea)
            ' This age band comes from AgeBandRoof rather than AgeBandMain, so the room-in-roof
            ' can carry a different band from the part that contains it.
            WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", ConstructionDateCode(objRdData.AgeBandRoof))
            ' The insulation code depends on both the insulation type and the wall insulation
            ' thickness.
            WriteStartElementString(objWriter, strPrefix, strNS, "Insulation", _
                RoomInRoofInsulationCode _
                    (objRdData.RoomsInRoofInsulationTypeMain, _
                    objRdData.RoomsInRoofWallInsulationThicknessMain))

            ' Roof-Insulation-Thickness is written only for these two types. For any other type
            ' the element is left out. Both sides of Or are always evaluated, which has no side
            ' effect for these plain comparisons.
            If objRdData.RoomsInRoofInsulationTypeMain = "Flat Ceiling Only" _
                Or objRdData.RoomsInRoofInsulationTypeMain = "All Elements" Then

                ' The thickness is coded from the rooms-in-roof thickness with the one-argument
                ' overload. It does not reuse the main roof thickness written earlier.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (objRdData.RoomsInRoofInsulationThicknessMain))
            End If
            ' Closes SAP-Room-In-Roof while the main building part is still open.
            objWriter.WriteEndElement()
        End If

        ' Ends the main dwelling's SAP-Building-Part. It must come after the room-in-roof so that
        ' element nests inside the part.
        objWriter.WriteEndElement()

        'First extension (if present)

        intCurrentFloor = 0
        ' This increment runs even when the first extension is absent, so whichever extension is
        ' written first gets number 2.
        intBuildingPartNumber += 1

        ' An extension is present when its age band is anything but s_NA. Its other fields are
        ' read only inside this block.
        If objRdData.AgeBandExtension <> s_NA Then

            ' The first extension opens as a sibling of the main dwelling's building part, at the
            ' same depth.
            objWriter.WriteStartElement("SAP-Building-Part", strNS)
            ' When present, the first extension is always number 2, because only the main dwelling
            ' comes before it.
            WriteStartElementString(objWriter, strPrefix, strNS, "Building-Part-Number", intBuildingPartNumber)

            ' A lone extension is labelled "Extension". When a second extension exists, this one
            ' becomes "Extension 1" to pair with "Extension 2".
            If objRdData.AgeBandExtension2 <> s_NA Then
                ' Only AgeBandExtension2 decides this label. If a third or fourth extension exists
                ' but no second, this one stays plain "Extension".
                WriteStartElementString(objWriter, strPrefix, strNS, "Identifier", "Extension 1")
            Else
                ' This lone label is the only extension identifier without a digit.
                WriteStartElementString(objWriter, strPrefix, strNS, "Identifier", "Extension")
            End If

            ' Each extension repeats the main dwelling's order of age band, wall construction,
            ' wall insulation and roof construction, so the child order is the same in every part.
            WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                ConstructionDateCode(objRdData.AgeBandExtension))
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Construction", _
                WallConstructionCode(objRdData.WallConstructionExtension))
            ' As in the main part, the insulation and the construction passed to
            ' WallInsulationCode must both be this extension's own.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Insulation-Type", _
                WallInsulationCode(objRdData.WallInsulationExtension, objRdData.WallConstructionExtension))
            ' RoofTypeCode pairs the extension's roof construction with its own roof access value,
            ' not the main dwelling's.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Construction", _
                RoofTypeCode(objRdData.RoofConstructionExtension, objRdData.RoofAccessExtension))

            ' As for the main dwelling, the location is written before the thickness branches and
            ' outside them.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Location", _
            RoofInsulationLocationCode(objRdData.RoofInsulationTypeExtension))

            ' The roof insulation branches repeat the main dwelling's rule, using the extension's
            ' own fields.
            If objRdData.RoofInsulationTypeExtension = "Between Rafters" Then
                ' The placeholder thickness is coded from DistributionLossSource_Unknown, as in
                ' the main part, and the surveyed extension thickness follows in its own element.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Rafter-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension))

            ElseIf objRdData.RoofInsulationTypeExtension = "Flat Roof Insulation" Then
                ' The flat-roof branch also writes the placeholder first and then codes the
                ' surveyed thickness with FlatRoofInsulationThicknessCode.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Flat-Roof-Insulation-Thickness", _
                    FlatRoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension))

            Else
                ' Only this branch passes the extension's insulation type together with its
                ' thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoofInsulationThicknessExtension, objRdData.RoofInsulationTypeExtension))
            End If

            ' Extensions have no basement entry, so their ground floor is always floor 0.
            objWriter.WriteStartElement("SAP-Floor-Dimensions", strNS)

            ' NoOfStoreysExtension of 0 leaves this extension's SAP-Floor-Dimensions with no
            ' children, since the extension has no basement entry to fall back on.
            If objRdData.NoOfStoreysExtension > 0 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                ' The counter was set to 0 just before this extension, so its ground floor is
                ' numbered 0 regardless of the main dwelling's floors.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                ' As for the main ground floor, a construction equal to s_NA leaves
                ' Floor-Construction out.
                If objRdData.GroundFloorConstructionExtension <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Construction", _
                        FloorConstructionCode(objRdData.GroundFloorConstructionExtension))
                End If

                ' Insulation is tested on its own, so it may appear without a construction
                ' element.
                If objRdData.GroundFloorInsulationExtension <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Insulation", _
                        FloorInsulationCode(objRdData.GroundFloorInsulationExtension))
                End If

                ' The extension's ground-floor perimeter, area and height go out without
                ' conversion.
                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                    objRdData.GroundFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                    objRdData.GroundFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                    objRdData.GroundFloorHeightExtension)

                ' Closes the extension's ground-floor entry, which is the only entry in the
                ' extension that can carry construction or insulation.
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            ' Example: NoOfStoreysExtension = 2 gives this extension floors 0 and 1, numbered
            ' independently of the main dwelling.
            If objRdData.NoOfStoreysExtension > 1 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FirstFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FirstFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FirstFloorHeightExtension)

                ' Each extension floor block closes its entry and then advances the counter, as in
                ' the main part.
                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least three storeys, and this floor is numbered 2.
            If objRdData.NoOfStoreysExtension > 2 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SecondFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SecondFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SecondFloorHeightExtension)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least four storeys, and this floor is numbered 3.
            If objRdData.NoOfStoreysExtension > 3 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.ThirdFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.ThirdFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.ThirdFloorHeightExtension)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least five storeys, and this floor is numbered 4.
            If objRdData.NoOfStoreysExtension > 4 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FourthFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FourthFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FourthFloorHeightExtension)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least six storeys. This floor is numbered 5, and the counter reaches 6
            ' after it.
            If objRdData.NoOfStoreysExtension > 5 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FifthFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FifthFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FifthFloorHeightExtension)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' With no basement in an extension, the counter is exactly 6 when this block runs, so
            ' the entry is numbered 6 and the cap leaves it unchanged.
            If objRdData.NoOfStoreysExtension > 6 Then

                ' As in the main dwelling, the floor number written for the upper roof-room floors
                ' is capped at 6.
                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SixthFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SixthFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SixthFloorHeightExtension)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            ' The counter is 7 after the previous block, so the cap sets it back to 6 and this
            ' entry shares floor number 6 with the one before.
            If objRdData.NoOfStoreysExtension > 7 Then

                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SeventhFloorPerimeterExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SeventhFloorAreaExtension)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SeventhFloorHeightExtension)
                objWriter.WriteEndElement()

                ' The counter value left here is replaced by the reset after this extension
                ' closes.
                intCurrentFloor += 1
            End If

            ' Closes this extension's floor list before its Floor-Heat-Loss.
            objWriter.WriteEndElement()

            ' The extension's Floor-Heat-Loss comes from GroundFloorTypeExtension and, as in the
            ' main part, follows the closed floor list.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Heat-Loss", _
                                                HeatLossFloorCode(objRdData.GroundFloorTypeExtension))

            'Room-in-roof
            If objRdData.AgeBandRoofExtension <> s_NA Then
                ' The room-in-roof follows the same rules as the main dwelling's: it is present
                ' only when its age band is set, and the thickness is written only for "Flat
                ' Ceiling Only" or "All Elements".
                objWriter.WriteStartElement("SAP-Room-In-Roof", strNS)
                ' The extension's room-in-roof floor area is passed raw from
                ' RoofFloorAreaExtension.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Area", _
                    objRdData.RoofFloorAreaExtension)
                ' The room-in-roof has its own age band, separate from AgeBandExtension.
                WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                    ConstructionDateCode(objRdData.AgeBandRoofExtension))
                ' As in the main part, the insulation code combines this extension's rooms-in-roof
                ' insulation type with its wall insulation thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Insulation", RoomInRoofInsulationCode _
                    (objRdData.RoomsInRoofInsulationTypeExtension, objRdData.RoomsInRoofWallInsulationThicknessExtension))

                ' Any rooms-in-roof type other than these two leaves the thickness element out for
                ' this extension.
                If objRdData.RoomsInRoofInsulationTypeExtension = "Flat Ceiling Only" _
        Or objRdData.RoomsInRoofInsulationTypeExtension = "All Elements" Then

                    ' The one-argument overload codes the extension's rooms-in-roof thickness, not
                    ' its main roof thickness.
                    WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoomsInRoofInsulationThicknessExtension))
                End If
                ' Closes the extension's room-in-roof while its building part is still open.
                objWriter.WriteEndElement()
            End If

            ' Ends the first extension's building part.
            objWriter.WriteEndElement()

            ' Resets the counter so the next extension numbers its floors from 0 again.
            intCurrentFloor = 0
            ' The part number advances only when this extension was written, which keeps the
            ' numbering without gaps.
            intBuildingPartNumber += 1

        End If

        ''Second extension (if present)

        If objRdData.AgeBandExtension2 <> s_NA Then

            ' The second extension gets number 2 when the first is absent and 3 otherwise. Its
            ' identifier is always "Extension 2".
            objWriter.WriteStartElement("SAP-Building-Part", strNS)
            ' The second extension is numbered 2 or 3, depending only on whether the first
            ' extension was written.
            WriteStartElementString(objWriter, strPrefix, strNS, "Building-Part-Number", intBuildingPartNumber)
            ' Unlike the first extension, this label does not depend on which other extensions
            ' exist.
            WriteStartElementString(objWriter, strPrefix, strNS, "Identifier", "Extension 2")
            ' The child order matches the main dwelling and the first extension.
            WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                ConstructionDateCode(objRdData.AgeBandExtension2))
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Construction", _
                WallConstructionCode(objRdData.WallConstructionExtension2))
            ' The construction passed here must be the one written as this part's
            ' Wall-Construction just above.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Insulation-Type", _
            WallInsulationCode(objRdData.WallInsulationExtension2, objRdData.WallConstructionExtension2))
            ' Roof access for the second extension is paired with its own roof construction.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Construction", _
                RoofTypeCode(objRdData.RoofConstructionExtension2, objRdData.RoofAccessExtension2))

            ' The location is written before the thickness branches, whatever the insulation type.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Location", _
            RoofInsulationLocationCode(objRdData.RoofInsulationTypeExtension2))

            ' The roof insulation branches are the same as the main dwelling's, using the
            ' Extension2 fields.
            If objRdData.RoofInsulationTypeExtension2 = "Between Rafters" Then
                ' Placeholder thickness first, then the surveyed Extension2 thickness as
                ' Rafter-Insulation-Thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Rafter-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension2))

            ElseIf objRdData.RoofInsulationTypeExtension2 = "Flat Roof Insulation" Then
                ' In the flat-roof case the surveyed value goes through
                ' FlatRoofInsulationThicknessCode instead.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Flat-Roof-Insulation-Thickness", _
                    FlatRoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension2))

            Else

                ' Only the fallback branch passes the Extension2 insulation type with the
                ' thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoofInsulationThicknessExtension2, objRdData.RoofInsulationTypeExtension2))
            End If

            ' Floors restart at 0 because the counter was reset after the previous part, or never
            ' left 0.
            objWriter.WriteStartElement("SAP-Floor-Dimensions", strNS)

            ' The ground-floor entry needs at least one storey. Its floor number is 0 here.
            If objRdData.NoOfStoreysExtension2 > 0 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                ' Construction is omitted when it equals s_NA, as for the other parts.
                If objRdData.GroundFloorConstructionExtension2 <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Construction", _
                        FloorConstructionCode(objRdData.GroundFloorConstructionExtension2))
                End If

                ' Insulation is checked separately from construction.
                If objRdData.GroundFloorInsulationExtension2 <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Insulation", _
                        FloorInsulationCode(objRdData.GroundFloorInsulationExtension2))
                End If

                ' Ground-floor perimeter, area and height for the second extension are passed raw.
                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                    objRdData.GroundFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                    objRdData.GroundFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                    objRdData.GroundFloorHeightExtension2)

                ' Closes the second extension's ground-floor entry before the counter advances.
                objWriter.WriteEndElement()

                intCurrentFloor += 1

            End If

            ' Example: NoOfStoreysExtension2 = 3 writes floors 0, 1 and 2 for this part.
            If objRdData.NoOfStoreysExtension2 > 1 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FirstFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FirstFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FirstFloorHeightExtension2)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least three storeys, and this floor is numbered 2.
            If objRdData.NoOfStoreysExtension2 > 2 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SecondFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SecondFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SecondFloorHeightExtension2)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least four storeys, and this floor is numbered 3.
            If objRdData.NoOfStoreysExtension2 > 3 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.ThirdFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.ThirdFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.ThirdFloorHeightExtension2)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least five storeys, and this floor is numbered 4.
            If objRdData.NoOfStoreysExtension2 > 4 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FourthFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FourthFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FourthFloorHeightExtension2)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least six storeys, and this floor is numbered 5.
            If objRdData.NoOfStoreysExtension2 > 5 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FifthFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FifthFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FifthFloorHeightExtension2)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' The counter is 6 here, so this entry is numbered 6 with the cap having no effect.
            If objRdData.NoOfStoreysExtension2 > 6 Then

                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SixthFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SixthFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SixthFloorHeightExtension2)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            If objRdData.NoOfStoreysExtension2 > 7 Then

                ' The counter arrives as 7 and is capped to 6, so the two top entries share floor
                ' number 6.
                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SeventhFloorPerimeterExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SeventhFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SeventhFloorHeightExtension2)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            ' Closes the second extension's floor list. Floor-Heat-Loss comes next, inside the
            ' same part.
            objWriter.WriteEndElement()

            ' The heat-loss code comes from GroundFloorTypeExtension2.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Heat-Loss", _
                                                HeatLossFloorCode(objRdData.GroundFloorTypeExtension2))

            ''Room-in-roof 
            If objRdData.AgeBandRoofExtension2 <> s_NA Then
                ' The same room-in-roof rules apply, using the Extension2 fields.
                objWriter.WriteStartElement("SAP-Room-In-Roof", strNS)
                ' Extension2 room-in-roof floor area is passed without conversion.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Area", _
                    objRdData.RoofFloorAreaExtension2)
                WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                    ConstructionDateCode(objRdData.AgeBandRoofExtension2))
                ' The insulation code pairs the Extension2 rooms-in-roof type with its wall
                ' insulation thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Insulation", RoomInRoofInsulationCode _
                    (objRdData.RoomsInRoofInsulationTypeExtension2, objRdData.RoomsInRoofWallInsulationThicknessExtension2))

                ' Any type other than these two omits Roof-Insulation-Thickness for this
                ' room-in-roof.
                If objRdData.RoomsInRoofInsulationTypeExtension2 = "Flat Ceiling Only" _
        Or objRdData.RoomsInRoofInsulationTypeExtension2 = "All Elements" Then

                    WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoomsInRoofInsulationThicknessExtension2))
                End If
                ' Closes the second extension's room-in-roof.
                objWriter.WriteEndElement()
            End If

            ' Ends the second extension's building part, returning the writer to the depth of the
            ' parts.
            objWriter.WriteEndElement()

            ' Resets for the next part, as after the first extension.
            intCurrentFloor = 0
            ' Example: with the first and second extensions present, the number is now 4 for
            ' whichever later extension is written next.
            intBuildingPartNumber += 1

        End If

        ''Third extension (if present)

        If objRdData.AgeBandExtension3 <> s_NA Then

            ' The third extension's number ranges from 2 to 4. If it is the only extension
            ' present, it is numbered 2.
            objWriter.WriteStartElement("SAP-Building-Part", strNS)
            ' Example: with the first and second extensions present this is 4, with one of them it
            ' is 3, and with neither it is 2.
            WriteStartElementString(objWriter, strPrefix, strNS, "Building-Part-Number", intBuildingPartNumber)
            ' The identifier is fixed and does not depend on which extensions exist.
            WriteStartElementString(objWriter, strPrefix, strNS, "Identifier", "Extension 3")
            ' The child order matches every earlier building part.
            WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                ConstructionDateCode(objRdData.AgeBandExtension3))
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Construction", _
                WallConstructionCode(objRdData.WallConstructionExtension3))
            ' WallInsulationCode again receives this part's own construction.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Insulation-Type", _
            WallInsulationCode(objRdData.WallInsulationExtension3, objRdData.WallConstructionExtension3))
            ' Roof construction and access both come from the Extension3 fields.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Construction", _
                RoofTypeCode(objRdData.RoofConstructionExtension3, objRdData.RoofAccessExtension3))

            ' The location is written before the thickness branches.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Location", _
            RoofInsulationLocationCode(objRdData.RoofInsulationTypeExtension3))

            ' The roof insulation branches are the same as the main dwelling's, using the
            ' Extension3 fields.
            If objRdData.RoofInsulationTypeExtension3 = "Between Rafters" Then
                ' The rafter branch writes the placeholder first, then the surveyed Extension3
                ' thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Rafter-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension3))

            ElseIf objRdData.RoofInsulationTypeExtension3 = "Flat Roof Insulation" Then
                ' The flat-roof branch codes the surveyed Extension3 thickness with
                ' FlatRoofInsulationThicknessCode.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Flat-Roof-Insulation-Thickness", _
                    FlatRoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension3))

            Else

                ' Only the fallback branch also passes the Extension3 insulation type.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoofInsulationThicknessExtension3, objRdData.RoofInsulationTypeExtension3))
            End If

            ' Floor numbering restarts at 0 for this part, because the counter was reset after any
            ' earlier extension or never left 0.
            objWriter.WriteStartElement("SAP-Floor-Dimensions", strNS)

            ' The ground-floor entry needs at least one storey. With 0 storeys the floor list is
            ' empty.
            If objRdData.NoOfStoreysExtension3 > 0 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                ' Construction equal to s_NA is omitted.
                If objRdData.GroundFloorConstructionExtension3 <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Construction", _
                        FloorConstructionCode(objRdData.GroundFloorConstructionExtension3))
                End If

                If objRdData.GroundFloorInsulationExtension3 <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Insulation", _
                        FloorInsulationCode(objRdData.GroundFloorInsulationExtension3))
                End If

                ' Perimeter, area and height for the third extension's ground floor are passed
                ' raw.
                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                    objRdData.GroundFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                    objRdData.GroundFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                    objRdData.GroundFloorHeightExtension3)

                ' Closes the entry before the counter moves, so it keeps floor number 0.
                objWriter.WriteEndElement()

                intCurrentFloor += 1

            End If

            ' Needs at least two storeys, and this floor is numbered 1.
            If objRdData.NoOfStoreysExtension3 > 1 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FirstFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FirstFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FirstFloorHeightExtension3)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least three storeys, and this floor is numbered 2.
            If objRdData.NoOfStoreysExtension3 > 2 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SecondFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SecondFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SecondFloorHeightExtension3)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least four storeys, and this floor is numbered 3.
            If objRdData.NoOfStoreysExtension3 > 3 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.ThirdFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.ThirdFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.ThirdFloorHeightExtension3)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least five storeys, and this floor is numbered 4.
            If objRdData.NoOfStoreysExtension3 > 4 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FourthFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FourthFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FourthFloorHeightExtension3)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least six storeys, and this floor is numbered 5.
            If objRdData.NoOfStoreysExtension3 > 5 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FifthFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FifthFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FifthFloorHeightExtension3)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            If objRdData.NoOfStoreysExtension3 > 6 Then

                ' The counter is 6 on arrival, so this cap leaves it as it is.
                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SixthFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SixthFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SixthFloorHeightExtension3)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            If objRdData.NoOfStoreysExtension3 > 7 Then

                ' The counter is 7 on arrival, so this cap makes the top entry share floor number
                ' 6.
                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SeventhFloorPerimeterExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SeventhFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SeventhFloorHeightExtension3)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            ' Closes the third extension's floor list before its Floor-Heat-Loss.
            objWriter.WriteEndElement()

            ' The heat-loss code comes from GroundFloorTypeExtension3.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Heat-Loss", _
                                                HeatLossFloorCode(objRdData.GroundFloorTypeExtension3))

            ''Room-in-roof 
            If objRdData.AgeBandRoofExtension3 <> s_NA Then
                ' The same room-in-roof rules apply, using the Extension3 fields.
                objWriter.WriteStartElement("SAP-Room-In-Roof", strNS)
                ' The Extension3 room-in-roof floor area is passed raw.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Area", _
                    objRdData.RoofFloorAreaExtension3)
                WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                    ConstructionDateCode(objRdData.AgeBandRoofExtension3))
                ' The insulation code pairs the Extension3 rooms-in-roof type with its wall
                ' insulation thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Insulation", RoomInRoofInsulationCode _
                    (objRdData.RoomsInRoofInsulationTypeExtension3, objRdData.RoomsInRoofWallInsulationThicknessExtension3))

                ' Only these two types add Roof-Insulation-Thickness.
                If objRdData.RoomsInRoofInsulationTypeExtension3 = "Flat Ceiling Only" _
        Or objRdData.RoomsInRoofInsulationTypeExtension3 = "All Elements" Then

                    WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoomsInRoofInsulationThicknessExtension3))
                End If
                ' Closes the third extension's room-in-roof while the part is still open.
                objWriter.WriteEndElement()
            End If

            ' Ends the third extension's building part.
            objWriter.WriteEndElement()

            ' Resets the floor counter so the fourth extension starts at floor 0.
            intCurrentFloor = 0
            ' Moves the part number on for the fourth extension.
            intBuildingPartNumber += 1

        End If

        ''Fourth extension (if present)

        If objRdData.AgeBandExtension4 <> s_NA Then

            ' The fourth extension's number ranges from 2 to 5. It reaches 5 only when all three
            ' earlier extensions are present.
            objWriter.WriteStartElement("SAP-Building-Part", strNS)
            ' Example: if only the second and fourth extensions exist, the second is 2 and this
            ' one is 3.
            WriteStartElementString(objWriter, strPrefix, strNS, "Building-Part-Number", intBuildingPartNumber)
            ' The identifier stays "Extension 4" whatever its part number is.
            WriteStartElementString(objWriter, strPrefix, strNS, "Identifier", "Extension 4")
            ' The child order matches every earlier building part.
            WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                ConstructionDateCode(objRdData.AgeBandExtension4))
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Construction", _
                WallConstructionCode(objRdData.WallConstructionExtension4))
            ' The construction and insulation passed here both come from the Extension4 fields.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Insulation-Type", _
            WallInsulationCode(objRdData.WallInsulationExtension4, objRdData.WallConstructionExtension4))
            ' Roof access is paired with the Extension4 roof construction.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Construction", _
                RoofTypeCode(objRdData.RoofConstructionExtension4, objRdData.RoofAccessExtension4))

            ' The location is written before the thickness branches.
            WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Location", _
            RoofInsulationLocationCode(objRdData.RoofInsulationTypeExtension4))

            ' The roof insulation branches are the same as the main dwelling's, using the
            ' Extension4 fields.
            If objRdData.RoofInsulationTypeExtension4 = "Between Rafters" Then
                ' The rafter branch writes the placeholder first, then the surveyed Extension4
                ' thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                RoofInsulationThicknessCode _
                    (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Rafter-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension4))

            ElseIf objRdData.RoofInsulationTypeExtension4 = "Flat Roof Insulation" Then
                ' The flat-roof branch codes the surveyed Extension4 thickness with
                ' FlatRoofInsulationThicknessCode.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                    RoofInsulationThicknessCode _
                        (DistributionLossSource_Unknown))
                WriteStartElementString(objWriter, strPrefix, strNS, "Flat-Roof-Insulation-Thickness", _
                    FlatRoofInsulationThicknessCode _
                        (objRdData.RoofInsulationThicknessExtension4))

            Else

                ' Only the fallback branch also passes the Extension4 insulation type.
                WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoofInsulationThicknessExtension4, objRdData.RoofInsulationTypeExtension4))
            End If

            ' Floor numbering restarts at 0 for this part.
            objWriter.WriteStartElement("SAP-Floor-Dimensions", strNS)

            ' The ground-floor entry needs at least one storey, and it is numbered 0.
            If objRdData.NoOfStoreysExtension4 > 0 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                ' Construction equal to s_NA is omitted.
                If objRdData.GroundFloorConstructionExtension4 <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Construction", _
                        FloorConstructionCode(objRdData.GroundFloorConstructionExtension4))
                End If

                If objRdData.GroundFloorInsulationExtension4 <> s_NA Then
                    WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Insulation", _
                        FloorInsulationCode(objRdData.GroundFloorInsulationExtension4))
                End If

                ' Ground-floor perimeter, area and height for the fourth extension are passed raw.
                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", _
                    objRdData.GroundFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", _
                    objRdData.GroundFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", _
                    objRdData.GroundFloorHeightExtension4)

                ' Closes the entry before the counter advances.
                objWriter.WriteEndElement()

                intCurrentFloor += 1

            End If

            ' Needs at least two storeys, and this floor is numbered 1.
            If objRdData.NoOfStoreysExtension4 > 1 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FirstFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FirstFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FirstFloorHeightExtension4)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least three storeys, and this floor is numbered 2.
            If objRdData.NoOfStoreysExtension4 > 2 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SecondFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SecondFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SecondFloorHeightExtension4)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least four storeys, and this floor is numbered 3.
            If objRdData.NoOfStoreysExtension4 > 3 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.ThirdFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.ThirdFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.ThirdFloorHeightExtension4)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least five storeys, and this floor is numbered 4.
            If objRdData.NoOfStoreysExtension4 > 4 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FourthFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FourthFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FourthFloorHeightExtension4)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            ' Needs at least six storeys, and this floor is numbered 5.
            If objRdData.NoOfStoreysExtension4 > 5 Then

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.FifthFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.FifthFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.FifthFloorHeightExtension4)

                objWriter.WriteEndElement()
                intCurrentFloor += 1
            End If

            If objRdData.NoOfStoreysExtension4 > 6 Then

                ' The counter is 6 on arrival, so this cap leaves it as it is.
                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SixthFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SixthFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SixthFloorHeightExtension4)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            If objRdData.NoOfStoreysExtension4 > 7 Then

                ' The counter is 7 on arrival and is capped, so this entry is also numbered 6.
                If (intCurrentFloor > 6) Then intCurrentFloor = 6

                objWriter.WriteStartElement("SAP-Floor-Dimension", strNS)
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor", intCurrentFloor)

                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Loss-Perimeter", objRdData.SeventhFloorPerimeterExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Total-Floor-Area", objRdData.SeventhFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Room-Height", objRdData.SeventhFloorHeightExtension4)
                objWriter.WriteEndElement()

                intCurrentFloor += 1
            End If

            ' Closes the fourth extension's floor list.
            objWriter.WriteEndElement()

            ' The heat-loss code comes from GroundFloorTypeExtension4.
            WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Heat-Loss", _
                                                HeatLossFloorCode(objRdData.GroundFloorTypeExtension4))

            ''Room-in-roof 
            If objRdData.AgeBandRoofExtension4 <> s_NA Then
                ' The same room-in-roof rules apply, using the Extension4 fields.
                objWriter.WriteStartElement("SAP-Room-In-Roof", strNS)
                ' The Extension4 room-in-roof floor area is passed raw.
                WriteStartElementString(objWriter, strPrefix, strNS, "Floor-Area", _
                    objRdData.RoofFloorAreaExtension4)
                WriteStartElementString(objWriter, strPrefix, strNS, "Construction-Age-Band", _
                    ConstructionDateCode(objRdData.AgeBandRoofExtension4))
                ' The insulation code pairs the Extension4 rooms-in-roof type with its wall
                ' insulation thickness.
                WriteStartElementString(objWriter, strPrefix, strNS, "Insulation", RoomInRoofInsulationCode _
                    (objRdData.RoomsInRoofInsulationTypeExtension4, objRdData.RoomsInRoofWallInsulationThicknessExtension4))

                ' Only these two types add Roof-Insulation-Thickness.
                If objRdData.RoomsInRoofInsulationTypeExtension4 = "Flat Ceiling Only" _
        Or objRdData.RoomsInRoofInsulationTypeExtension4 = "All Elements" Then

                    WriteStartElementString(objWriter, strPrefix, strNS, "Roof-Insulation-Thickness", _
                        RoofInsulationThicknessCode _
                            (objRdData.RoomsInRoofInsulationThicknessExtension4))
                End If
                ' Closes the fourth extension's room-in-roof.
                objWriter.WriteEndElement()
            End If

            ' Ends the fourth extension's building part, which is the last one this method can
            ' write.
            objWriter.WriteEndElement()

            ' Neither counter is read by the alternative wall below, so these last updates do not
            ' show up in the output.
            intCurrentFloor = 0
            intBuildingPartNumber += 1
        End If

        'Alternative wall(s)
        If objRdData.WallLocationAlt <> s_NA Then
            ' The alternative wall is written once, after all building parts and outside any
            ' SAP-Building-Part, and only when its location is set.
            objWriter.WriteStartElement("SAP-Alternative-Wall", strNS)
            ' BuildingPartCode turns the surveyed location into the code this element carries.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Location", BuildingPartCode(objRdData.WallLocationAlt))
            ' The wall construction is coded with the same WallConstructionCode used for every
            ' building part.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Construction", WallConstructionCode(objRdData.WallConstructionAlt))
            ' As for each building part, WallInsulationCode also receives the wall construction.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Insulation-Type", _
            WallInsulationCode(objRdData.WallInsulationAlt, objRdData.WallConstructionAlt))
            ' WallAreaAlt is passed raw. The alternative wall carries no floor, roof or age-band
            ' data.
            WriteStartElementString(objWriter, strPrefix, strNS, "Wall-Area", objRdData.WallAreaAlt)
            ' Closes SAP-Alternative-Wall, which leaves the writer at the depth it had when the
            ' method was called.
            objWriter.WriteEndElement()
        End If

    End Sub

End Class
