' Writes the heating part of an RdSAP XML record by mapping the assessor's heating inputs to their
' output codes, with the helper functions on the shared calculation base supplying those codes. It
' first splits heat between up to two main systems. It then writes a Main-Heating-Details element
' holding one or two Main-Heating blocks and closes it. After that it writes the water-heating,
' secondary-heating, immersion, cylinder and air-conditioning values as siblings inside whatever
' element the caller has open. Because Option Compare Text is set, the = and <> string tests below
' are case-insensitive.
Option Compare Text

Imports System.Math
Imports System.Xml

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "Write SAP Data Structure"

    ''' <summary>
    ''' Opens and closes Main-Heating-Details itself, so the writer's nesting is the same before and
    ''' after the call. The caller must already have the enclosing parent element open.
    ''' </summary>
    Private Sub PopulateSAPHeating(ByVal objData As SAP2009Calculations.SAP2009Data,
                                   ByVal objCalc As SAP2009Calculations.SAP2009Calc,
                                   ByVal objRdData As RdSAP2009Data,
                                   ByVal objWriter As System.Xml.XmlWriter,
                                   ByVal strPrefix As String, ByVal strNS As String)
        objWriter.WriteStartElement("Main-Heating-Details", strNS)

        Dim dblHeatingFractionPrimary As Double
        Dim dblHeatingFractionSecondary As Double
        Dim blnTwoHeatingSystem As Boolean

        ' Heat is split only when the primary system is individual and two heating systems are
        ' recorded. For example, BoilerFraction_2 = 0.3 gives 0.7 to system 1 and 0.3 to system 2.
        ' Every other case gives 1 and 0.
        If IsMH_Individual(objData.PrimaryHeatingType) Then
            blnTwoHeatingSystem = IsMH_TwoHeatingSystems(objData.NoOfHeatingSystems)
            If blnTwoHeatingSystem Then
                dblHeatingFractionPrimary = 1 - objRdData.BoilerFraction_2
                dblHeatingFractionSecondary = objRdData.BoilerFraction_2
            Else
                dblHeatingFractionPrimary = 1
                dblHeatingFractionSecondary = 0
            End If
        Else
            dblHeatingFractionPrimary = 1
            dblHeatingFractionSecondary = 0
        End If

        objWriter.WriteStartElement("Main-Heating", strNS)
        WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Number", 1)
        WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Category", MainHeatingCategoryCode(objRdData.BoilerSelect, objRdData.PrimaryHeatingGroup, objRdData.PrimaryHeatingType1, objRdData.PrimaryHeatingType3, objData.EmitterType))
        ' The fraction is rounded to two decimals, with midpoints rounded away from zero.
        WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Fraction", Math.Round(dblHeatingFractionPrimary, 2, MidpointRounding.AwayFromZero))
        WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Data-Source", BoilerDataSourceCode(objRdData.BoilerSelect, objRdData.PrimaryHeatingType1))
        ' When the data-source code is 1, the boiler is identified by its index number,
        ' zero-padded to six digits (1234 becomes "001234"). Otherwise it is identified by its SAP
        ' heating code.
        If (BoilerDataSourceCode(objRdData.BoilerSelect, objRdData.PrimaryHeatingType1) = 1) Then
            WriteStartElementString(objWriter, strPrefix, strNS, "Boiler-Index-Number", objRdData.BoilerCode.ToString("000000"))
        Else
            WriteStartElementString(objWriter, strPrefix, strNS, "SAP-Main-Heating-Code", objRdData.HeatingCodePrimary)
        End If
        ' Only system 1 passes the community-scheme flag to the fuel mapping. System 2 always
        ' passes False.
        WriteStartElementString(objWriter, strPrefix, strNS, "Main-Fuel-Type", HeatingFuelTypeCode(objRdData.PrimaryHeatingType2, IsMH_Community(objData.PrimaryHeatingType), False))
        WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Control", objRdData.HeatingCodeControls)

        ' Flue elements are left out when the flue type is N/A or "None".
        If objRdData.FlueType <> s_NA And objRdData.FlueType <> "None" Then
            WriteStartElementString(objWriter, strPrefix, strNS, "Boiler-Flue-Type", BoilerFlueTypeCode(objRdData.FlueType))
            WriteStartElementString(objWriter, strPrefix, strNS, "Fan-Flue-Present", BooleanToYN(objRdData.FanAssistedPresent))
        End If
        WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Emitter-Type", HeatEmitterCode(objRdData.PrimaryHeatingEmitterType, objRdData.PrimaryHeatingType3))

        objWriter.WriteEndElement()

        ' The second block depends only on its type not being "None". When the two-system split
        ' above was not taken, this block is written with a fraction of 0.
        If objRdData.PrimaryHeatingType1_2 <> "None" Then
            objWriter.WriteStartElement("Main-Heating", strNS)
            WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Number", 2)
            WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Category", MainHeatingCategoryCode(objRdData.BoilerSelect_2, objRdData.PrimaryHeatingGroup_2, objRdData.PrimaryHeatingType1_2, objRdData.PrimaryHeatingType3_2, objData.EmitterType2))
            WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Fraction", Math.Round(dblHeatingFractionSecondary, 2, MidpointRounding.AwayFromZero))
            WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Data-Source", BoilerDataSourceCode(objRdData.BoilerSelect_2, objRdData.PrimaryHeatingType1_2))
            If (BoilerDataSourceCode(objRdData.BoilerSelect_2, objRdData.PrimaryHeatingType1_2) = 1) Then
                WriteStartElementString(objWriter, strPrefix, strNS, "Boiler-Index-Number", objRdData.BoilerCode_2.ToString("000000"))
            Else
                WriteStartElementString(objWriter, strPrefix, strNS, "SAP-Main-Heating-Code", objRdData.HeatingCodePrimary_2)
            End If
            WriteStartElementString(objWriter, strPrefix, strNS, "Main-Fuel-Type", HeatingFuelTypeCode(objRdData.PrimaryHeatingType2_2, False, False))
            WriteStartElementString(objWriter, strPrefix, strNS, "Main-Heating-Control", objRdData.HeatingCodeControls_2)

            ' As with system 1, "None" is excluded here. A hot-water-only boiler gets no flue
            ' elements.
            If (objRdData.FlueType_2 <> s_NA And objRdData.FlueType_2 <> "None" And objRdData.BoilerDHWOnly_2 = False) Then
                WriteStartElementString(objWriter, strPrefix, strNS, "Boiler-Flue-Type", BoilerFlueTypeCode(objRdData.FlueType_2))
                WriteStartElementString(objWriter, strPrefix, strNS, "Fan-Flue-Present", BooleanToYN(objRdData.FanAssistedPresent_2))
            End If

            ' A hot-water-only second boiler writes an emitter type of "0" instead of mapping an
            ' emitter.
            If objRdData.BoilerDHWOnly_2 Then
                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Emitter-Type", "0")
            Else
                WriteStartElementString(objWriter, strPrefix, strNS, "Heat-Emitter-Type", HeatEmitterCode(objRdData.PrimaryHeatingEmitterType_2, objRdData.PrimaryHeatingType3_2))
            End If

            objWriter.WriteEndElement()
        End If

        ' Closes Main-Heating-Details. Everything written after this line belongs to the caller's
        ' enclosing element.
        objWriter.WriteEndElement()

        ' Community hot-water-only dwellings use the separate hot-water-only heating code and
        ' fuel, and always pass the community flag as True.
        If IsWH_CommunityHotWaterOnly(objRdData.WaterHeatingType) Then
            WriteStartElementString(objWriter, strPrefix, strNS, "Water-Heating-Code", objData.DHWonlyHeatingCode)
            WriteStartElementString(objWriter, strPrefix, strNS, "Water-Heating-Fuel", HeatingFuelTypeCode(objRdData.DHWOnlyFuel, True, False))
        Else
            WriteStartElementString(objWriter, strPrefix, strNS, "Water-Heating-Code", objData.HeatingCodeWater)
            WriteStartElementString(objWriter, strPrefix, strNS, "Water-Heating-Fuel", HeatingFuelTypeCode(objRdData.WaterHeatingFuel, IsWH_FromCommunityScheme(objRdData.WaterHeatingType), False))
        End If

        ' Secondary heating is written only when a real type was chosen, meaning neither "(Not
        ' Selected)" nor "None". Its fuel mapping sets the third flag instead of the community
        ' flag.
        If objRdData.SecondaryHeatingType1 <> "(Not Selected)" And objRdData.SecondaryHeatingType1 <> "None" Then
            WriteStartElementString(objWriter, strPrefix, strNS, "Secondary-Heating-Type", objRdData.HeatingCodeSecondary)
            WriteStartElementString(objWriter, strPrefix, strNS, "Secondary-Fuel-Type", HeatingFuelTypeCode(objRdData.SecondaryHeatingType1, False, True))
        End If

        ' String.Contains is an ordinal, case-sensitive test and is not affected by Option Compare
        ' Text. Only the lowercase "immersion" matches here.
        If objRdData.WaterHeatingType.Contains("immersion") Then
            WriteStartElementString(objWriter, strPrefix, strNS, "Immersion-Heating-Type", ImmersionHeatingTypeCode(objRdData.WaterHeatingType))
        End If

        ' When there is no cylinder, only a size element mapped from "None" is written, and no
        ' other cylinder detail. When there is one, insulation type is skipped for "No Access" and
        ' thickness is skipped for N/A.
        If objRdData.CylinderSize <> s_NA Then
            WriteStartElementString(objWriter, strPrefix, strNS, "Cylinder-Size", CylinderSizeCode(objRdData.CylinderSize))
            If objRdData.CylinderInsulationType <> "No Access" Then WriteStartElementString(objWriter, strPrefix, strNS, "Cylinder-Insulation-Type", CylinderInsulationTypeCode(objRdData.CylinderInsulationType))
            If objRdData.CylinderInsulationThickness <> s_NA Then WriteStartElementString(objWriter, strPrefix, strNS, "Cylinder-Insulation-Thickness", CylinderThicknessCode(objRdData.CylinderInsulationThickness))
            ' The thermostat element is written only when a thermostat is present, so it never
            ' carries a false value.
            If objRdData.CylinderStatPresent Then WriteStartElementString(objWriter, strPrefix, strNS, "Cylinder-Thermostat", BooleanToYN((objRdData.CylinderStatPresent)))
        Else
            WriteStartElementString(objWriter, strPrefix, strNS, "Cylinder-Size", CylinderSizeCode("None"))
        End If
        ' The air-conditioning flag is written on every call, in true/false form rather than the
        ' Y/N form used above.
        WriteStartElementString(objWriter, strPrefix, strNS, "Has-Fixed-Air-Conditioning", BooleanToTrueFalse(objRdData.FixedAirConditioningPresent))

    End Sub


#End Region

End Class
