' Turns reduced-data survey inputs into SAP2009 envelope records and supplies helper lookups for
' tariff, glazing and community heating. Every Add helper appends through RDAddEnvelope, which
' advances intEnvCount and writes the new record at that position. The helper then copies
' intEnvCount into the caller's ByRef index field, so the many index fields remember where each
' wall, floor or roof sits. RDConvertToInternalDimensions rescales whatever record was appended
' last, so it has to run straight after the matching RDAddInternalFloor.
' CalculateRDSAP2009_Initialise clears the counter and indexes before a new build. Option Compare
' Text makes every string = and <> below case-insensitive.
Option Compare Text
Option Explicit On

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    Private Const dblFrameFactorAll As Double = 0.7
    ''' <summary>
    ''' Orientation and glazing codes are mutable fields rather than constants, and neither
    ''' initialise method resets them, so any change to them lasts for the life of the instance.
    ''' </summary>
    Private lngOrientationUnknown As Long = 1
    Private lngOrientationNotNorth As Long = 11
    Private lngOrientationNA As Long = 12
    Private lngGlazingCodeWoodenDoor As Long = 228
    Private lngGlazingCodeSingleGlazedWood As Long = 506
    Private lngGlazingCodeDoubleGlazedUPVC As Long = 511
    Private lngGlazingCodeTripleGlazedUPVC As Long = 513
    Private lngGlazingCodeSecondaryGlazedUPVC As Long = 501

    ''' <summary>
    ''' Error field name and page index are exposed through the RDSAP error properties and cleared
    ''' by CalculateRDSAP2009_Initialise.
    ''' </summary>
    Private strErrorFieldNameRDSAP As String = Nothing
    Private intErrorPageIndexRDSAP As Integer = 0

    ''' <summary>
    ''' Starts as s_NA and is put back to s_NA by CalculateRDSAP2009_Initialise2, not by
    ''' CalculateRDSAP2009_Initialise.
    ''' </summary>
    Private strImprovementMeasure As String = s_NA
    Private fSecondaryHeatingAssumed As Boolean = False
    Private fHeatingSystemsSwitched As Boolean = False
    Private dblBoilerFraction2 As Double = 0.0
    Private strElectricityTariff As String = Nothing
    Private fCalculateImprovements As Boolean = False
    Private fImprovementMeasureS As Boolean = False


    ''' <summary>
    ''' Position of the last appended envelope. RDAddEnvelope increments it before writing, so after
    ''' an initialise the first record added lands at index 1 with EnvelopeCode 1.
    ''' </summary>
    Private intEnvCount As Integer = 0
    Private intOpeningCount As Integer = 0
    Private intWindowInstance As Integer = 0
    Private fIndexesAdjusted As Boolean = False

    ''' <summary>
    ''' One exposed-floor flag for the main part and for each of extensions 1 to 4; both initialise
    ''' methods clear them.
    ''' </summary>
    Private fExposedFloorMain As Boolean = False
    Private fExposedFloorExtension1 As Boolean = False
    Private fExposedFloorExtension2 As Boolean = False
    Private fExposedFloorExtension3 As Boolean = False
    Private fExposedFloorExtension4 As Boolean = False

    ''' <summary>
    ''' Envelope positions recorded by the Add helpers. Zero means no record was stored, because
    ''' initialise sets them to 0 and real positions start at 1. RDDeleteEnvelope shifts every later
    ''' record down by one, so a stored index past a deleted position then points at the next
    ''' record.
    ''' </summary>
    Private intGroundFloorIndex As Integer = 0
    Private intExposedFloorIndex As Integer = 0
    Private intFirstFloorIndex As Integer = 0
    Private intSecondFloorIndex As Integer = 0
    Private intThirdFloorIndex As Integer = 0
    Private intFourthFloorIndex As Integer = 0
    Private intFifthFloorIndex As Integer = 0
    Private intSixthFloorIndex As Integer = 0
    Private intSeventhFloorIndex As Integer = 0
    Private intGroundFloorExtensionIndex As Integer = 0
    Private intExposedFloorExtensionIndex As Integer = 0
    Private intFirstFloorExtensionIndex As Integer = 0
    Private intSecondFloorExtensionIndex As Integer = 0
    Private intThirdFloorExtensionIndex As Integer = 0
    Private intFourthFloorExtensionIndex As Integer = 0
    Private intFifthFloorExtensionIndex As Integer = 0
    Private intSixthFloorExtensionIndex As Integer = 0
    Private intSeventhFloorExtensionIndex As Integer = 0
    Private intGroundFloorExtension2Index As Integer = 0
    Private intExposedFloorExtension2Index As Integer = 0
    Private intFirstFloorExtension2Index As Integer = 0
    Private intSecondFloorExtension2Index As Integer = 0
    Private intThirdFloorExtension2Index As Integer = 0
    Private intFourthFloorExtension2Index As Integer = 0
    Private intFifthFloorExtension2Index As Integer = 0
    Private intSixthFloorExtension2Index As Integer = 0
    Private intSeventhFloorExtension2Index As Integer = 0
    Private intGroundFloorExtension3Index As Integer = 0
    Private intExposedFloorExtension3Index As Integer = 0
    Private intFirstFloorExtension3Index As Integer = 0
    Private intSecondFloorExtension3Index As Integer = 0
    Private intThirdFloorExtension3Index As Integer = 0
    Private intFourthFloorExtension3Index As Integer = 0
    Private intFifthFloorExtension3Index As Integer = 0
    Private intSixthFloorExtension3Index As Integer = 0
    Private intSeventhFloorExtension3Index As Integer = 0
    Private intGroundFloorExtension4Index As Integer = 0
    Private intExposedFloorExtension4Index As Integer = 0
    Private intFirstFloorExtension4Index As Integer = 0
    Private intSecondFloorExtension4Index As Integer = 0
    Private intThirdFloorExtension4Index As Integer = 0
    Private intFourthFloorExtension4Index As Integer = 0
    Private intFifthFloorExtension4Index As Integer = 0
    Private intSixthFloorExtension4Index As Integer = 0
    Private intSeventhFloorExtension4Index As Integer = 0
    Private intRoofFloorIndex As Integer = 0
    Private intRoofWallIndex As Integer = 0
    Private intRoofCeilingIndex As Integer = 0
    Private intRoofFloorExtensionIndex As Integer = 0
    Private intRoofWallExtensionIndex As Integer = 0
    Private intRoofCeilingExtensionIndex As Integer = 0
    Private intRoofFloorExtension2Index As Integer = 0
    Private intRoofWallExtension2Index As Integer = 0
    Private intRoofCeilingExtension2Index As Integer = 0
    Private intRoofFloorExtension3Index As Integer = 0
    Private intRoofWallExtension3Index As Integer = 0
    Private intRoofCeilingExtension3Index As Integer = 0
    Private intRoofFloorExtension4Index As Integer = 0
    Private intRoofWallExtension4Index As Integer = 0
    Private intRoofCeilingExtension4Index As Integer = 0
    Private intBasementFloorIndex As Integer = 0
    Private intBasementWallIndex As Integer = 0
    Private intCorridorWallIndex As Integer = 0
    Private intConservatoryFloorIndex As Integer = 0
    Private intConservatoryWallIndex As Integer = 0
    Private intConservatoryRoofIndex As Integer = 0
    Private intWall1Index As Integer = 0
    Private intWall1ExtensionIndex As Integer = 0
    Private intWall1Extension2Index As Integer = 0
    Private intWall1Extension3Index As Integer = 0
    Private intWall1Extension4Index As Integer = 0
    Private intWall1AltIndex As Integer = 0
    Private intRoof1Index As Integer = 0
    Private intRoof1ExtensionIndex As Integer = 0
    Private intRoof1Extension2Index As Integer = 0
    Private intRoof1Extension3Index As Integer = 0
    Private intRoof1Extension4Index As Integer = 0
    Private intDoorIndex As Integer = 0
    Private intWindow1Index As Integer = 0
    Private intWindow2Index As Integer = 0
    Private intWindow3Index As Integer = 0
    Private intWindow4Index As Integer = 0
    Private intWindow5Index As Integer = 0
    Private intWindow6Index As Integer = 0
    Private intWindow7Index As Integer = 0
    Private intWindow8Index As Integer = 0
    Private intWindow9Index As Integer = 0
    Private intWindow10Index As Integer = 0
    Private intWindow11Index As Integer = 0
    Private intWindow12Index As Integer = 0
    Private intWindow1ExtensionIndex As Integer = 0
    Private intWindow2ExtensionIndex As Integer = 0
    Private intWindow1Extension2Index As Integer = 0
    Private intWindow2Extension2Index As Integer = 0
    Private intWindow1Extension3Index As Integer = 0
    Private intWindow2Extension3Index As Integer = 0
    Private intWindow1Extension4Index As Integer = 0
    Private intWindow2Extension4Index As Integer = 0

    ''' <summary>
    ''' Cleared only by CalculateRDSAP2009_Initialise.
    ''' </summary>
    Private fWelshEPC As Boolean = False


    Public Property ErrorFieldNameRDSAP() As String
        Get
            ErrorFieldNameRDSAP = strErrorFieldNameRDSAP
        End Get
        Set(ByVal Value As String)
            strErrorFieldNameRDSAP = Value
        End Set
    End Property
    Public Property ErrorPageIndexRDSAP() As Integer
        Get
            ErrorPageIndexRDSAP = intErrorPageIndexRDSAP
        End Get
        Set(ByVal Value As Integer)
            intErrorPageIndexRDSAP = Value
        End Set
    End Property
    ''' <summary>
    ''' Despite its name, reads and writes strImprovementMeasure, the same field
    ''' CalculateRDSAP2009_Initialise2 resets to s_NA.
    ''' </summary>
    Public Property ErrorImprovementMeasureRDSAP() As String
        Get
            ErrorImprovementMeasureRDSAP = strImprovementMeasure
        End Get
        Set(ByVal Value As String)
            strImprovementMeasure = Value
        End Set
    End Property
    ''' <summary>
    ''' True only for the five exact community-scheme labels, ignoring case; any other text,
    ''' including Nothing, gives False.
    ''' </summary>
    Public Function RDIsCommunity(ByVal strType As String) As Boolean

        Return (strType = "Community scheme - boilers" Or _
                     strType = "Community scheme - heat pump" Or _
                     strType = "Community scheme - CHP" Or _
                     strType = "Community scheme - waste heat" Or _
                     strType = "Community scheme - geothermal")


    End Function

    ''' <summary>
    ''' fInsulated arrives as a string and IIf converts it to Boolean, so it must hold text such as
    ''' "True" or "False". A wall thickness of 0 is replaced by 0.225 before either branch. The
    ''' result is rounded to two places.
    ''' </summary>
    Private Function CalculateGroundFloorUValue(ByVal fInsulated As String, ByVal strInsulationThickness As String, ByVal dblArea As Double, ByVal dblPerimeter As Double, ByVal fSuspendedFloorPresent As Boolean, ByVal dblWallThickness As Double) As Double


        Dim dblU_value As Double
        ' Insulation resistance is the thickness in millimetres times 0.001, divided by 0.035; 100
        ' mm gives 2.857. Val turns non-numeric text into 0, and an uninsulated floor gets 0.
        Dim dbl_Rf As Double = CDbl(IIf(fInsulated, (0.001 * Val(strInsulationThickness)) / 0.035, 0))
        Dim dbl_B_dash, dblF As Double

        'revised g.floor U-value calc TM44 app D copied
        If dblWallThickness = 0 Then dblWallThickness = 0.225

        ' Solid floor: the effective thickness is the wall thickness plus 1.5 times the sum of
        ' 0.17, the insulation resistance and 0.04. The characteristic dimension is twice area
        ' over perimeter.
        If Not fSuspendedFloorPresent Then

            dblF = dblWallThickness + 1.5 * (0.17 + dbl_Rf + 0.04)
            dbl_B_dash = 2 * (dblArea / dblPerimeter)

            ' Thin-floor case: used while the effective thickness is below the characteristic
            ' dimension.
            If dblF < dbl_B_dash Then
                dblU_value = (3 * LN(Math.PI * dbl_B_dash / dblF + 1)) / (Math.PI * dbl_B_dash + dblF)
            Else
                ' Thick-floor case. Worked example: area 1, perimeter 4, wall 0.225, uninsulated
                ' gives B' 0.5 and dblF 0.54. U is then 1.5/(0.2285+0.54) = 1.95.
                dblU_value = 1.5 / (0.457 * dbl_B_dash + dblF)
            End If
        Else

            ' Suspended floor: the constant equals 1.5 × 0.21, which is the solid-floor addition
            ' with no insulation. Insulation enters later through dbl_Rf instead.
            Dim f0 As Double = dblWallThickness + 0.31500000000000006
            Dim dblBdash As Double = 2 * (dblArea / dblPerimeter)
            Dim UG As Double = (3 * LN(Math.PI * dblBdash / f0 + 1)) / (Math.PI * dblBdash + f0)
            ' The two constants add to 1.9875, so this term is 1.9875/B'. With B' 3.333 from area
            ' 50 and perimeter 30, it is about 0.596.
            Dim R_Vented As Double = 0.8999999999999999 / dblBdash + 1.0875000000000001 / dblBdash
            ' UG and R_Vented are summed and inverted, then added to the fixed 0.34 and 0.2 and
            ' the insulation resistance. The reciprocal of that total is the floor U-value.
            Dim Usug As Double = 1 / (0.34 + dbl_Rf + 0.2 + 1 / (UG + R_Vented))


            dblU_value = Usug
        End If


        ' Math.Round with two digits uses round-half-to-even by default, so an exact midpoint goes
        ' to the even neighbour.
        dblU_value = Math.Round(dblU_value, 2)

        Return dblU_value
    End Function
    ''' <summary>
    ''' Resets improvement, heating and tariff state plus the exposed-floor flags. It leaves the
    ''' envelope counter, the indexes and the error fields untouched.
    ''' </summary>
    Public Sub CalculateRDSAP2009_Initialise2()

        strImprovementMeasure = s_NA
        fSecondaryHeatingAssumed = False
        fHeatingSystemsSwitched = False
        dblBoilerFraction2 = 0
        strElectricityTariff = Nothing
        fCalculateImprovements = False

        fIndexesAdjusted = False
        fExposedFloorMain = False
        fExposedFloorExtension1 = False
        fExposedFloorExtension2 = False
        fExposedFloorExtension3 = False
        fExposedFloorExtension4 = False

    End Sub

    ''' <summary>
    ''' Must run before building a new envelope set. Otherwise intEnvCount carries on from the last
    ''' run and new records land after the old ones.
    ''' </summary>
    Public Sub CalculateRDSAP2009_Initialise()

        strErrorFieldNameRDSAP = Nothing
        intErrorPageIndexRDSAP = 0

        intEnvCount = 0
        intOpeningCount = 0
        intWindowInstance = 0
        fIndexesAdjusted = False
        fExposedFloorMain = False
        fExposedFloorExtension1 = False
        fExposedFloorExtension2 = False
        fExposedFloorExtension3 = False
        fExposedFloorExtension4 = False
        intGroundFloorIndex = 0
        intExposedFloorIndex = 0
        intFirstFloorIndex = 0
        intSecondFloorIndex = 0
        intThirdFloorIndex = 0
        intFourthFloorIndex = 0
        intFifthFloorIndex = 0
        intSixthFloorIndex = 0
        intSeventhFloorIndex = 0
        intGroundFloorExtensionIndex = 0
        intExposedFloorExtensionIndex = 0
        intFirstFloorExtensionIndex = 0
        intSecondFloorExtensionIndex = 0
        intThirdFloorExtensionIndex = 0
        intFourthFloorExtensionIndex = 0
        intFifthFloorExtensionIndex = 0
        intSixthFloorExtensionIndex = 0
        intSeventhFloorExtensionIndex = 0
        intGroundFloorExtension2Index = 0
        intExposedFloorExtension2Index = 0
        intFirstFloorExtension2Index = 0
        intSecondFloorExtension2Index = 0
        intThirdFloorExtension2Index = 0
        intFourthFloorExtension2Index = 0
        intFifthFloorExtension2Index = 0
        intSixthFloorExtension2Index = 0
        intSeventhFloorExtension2Index = 0
        intGroundFloorExtension3Index = 0
        intExposedFloorExtension3Index = 0
        intFirstFloorExtension3Index = 0
        intSecondFloorExtension3Index = 0
        intThirdFloorExtension3Index = 0
        intFourthFloorExtension3Index = 0
        intFifthFloorExtension3Index = 0
        intSixthFloorExtension3Index = 0
        intSeventhFloorExtension3Index = 0
        intGroundFloorExtension4Index = 0
        intExposedFloorExtension4Index = 0
        intFirstFloorExtension4Index = 0
        intSecondFloorExtension4Index = 0
        intThirdFloorExtension4Index = 0
        intFourthFloorExtension4Index = 0
        intFifthFloorExtension4Index = 0
        intSixthFloorExtension4Index = 0
        intSeventhFloorExtension4Index = 0
        intRoofFloorIndex = 0
        intRoofWallIndex = 0
        intRoofCeilingIndex = 0
        intRoofFloorExtensionIndex = 0
        intRoofWallExtensionIndex = 0
        intRoofCeilingExtensionIndex = 0
        intRoofFloorExtension2Index = 0
        intRoofWallExtension2Index = 0
        intRoofCeilingExtension2Index = 0
        intRoofFloorExtension3Index = 0
        intRoofWallExtension3Index = 0
        intRoofCeilingExtension3Index = 0
        intRoofFloorExtension4Index = 0
        intRoofWallExtension4Index = 0
        intRoofCeilingExtension4Index = 0
        intBasementFloorIndex = 0
        intBasementWallIndex = 0
        intCorridorWallIndex = 0
        intConservatoryFloorIndex = 0
        intConservatoryWallIndex = 0
        intConservatoryRoofIndex = 0
        intWall1Index = 0
        intWall1ExtensionIndex = 0
        intWall1Extension2Index = 0
        intWall1Extension3Index = 0
        intWall1Extension4Index = 0
        intWall1AltIndex = 0
        intRoof1Index = 0
        intRoof1ExtensionIndex = 0
        intRoof1Extension2Index = 0
        intRoof1Extension3Index = 0
        intRoof1Extension4Index = 0
        intDoorIndex = 0
        intWindow1Index = 0
        intWindow2Index = 0
        intWindow3Index = 0
        intWindow4Index = 0
        intWindow5Index = 0
        intWindow6Index = 0
        intWindow7Index = 0
        intWindow8Index = 0
        intWindow9Index = 0
        intWindow10Index = 0
        intWindow11Index = 0
        intWindow12Index = 0
        intWindow1ExtensionIndex = 0
        intWindow2ExtensionIndex = 0
        intWindow1Extension2Index = 0
        intWindow2Extension2Index = 0
        intWindow1Extension3Index = 0
        intWindow2Extension3Index = 0
        intWindow1Extension4Index = 0
        intWindow2Extension4Index = 0
        fWelshEPC = False
    End Sub

    Public Function CalculateRDSAP2009(ByRef objRdData As RdSAP2009Data, _
            ByRef objData As SAP2009Data, _
            ByRef objCalc As SAP2009Calculations.SAP2009Calc, _
            ByVal intCalculationType As SAP2009Calculations.sapCalculationType, _
            ByVal fShowErrorMessage As Boolean) As Boolean

        ' Forwards to the seven-argument overload, passing 0 and an empty string for the two
        ' trailing arguments.
        CalculateRDSAP2009 = CalculateRDSAP2009(objRdData, objData, objCalc, intCalculationType, fShowErrorMessage, 0, "")

    End Function

    Public Function RDGetElectricityTariff(ByVal strMeterType As String, Optional ByVal strBoilerSelect As String = Nothing, Optional ByVal strPrimaryHeatingType3 As String = Nothing, Optional ByVal strPrimaryHeatingType4 As String = Nothing) As String

        ' A dual or unknown meter can give any tariff except 24-hour. All the inner tests are
        ' joined with Or, so every IsMH_ call runs even when the optional arguments are Nothing.
        If strMeterType = "Dual" Or strMeterType = DistributionLossSource_Unknown Then
            ' Any electric CPSU, direct electric boiler, heat pump, heat-pump boiler source or
            ' electric room heater selects the 10-hour tariff, whatever the meter. For example, a
            ' dual meter with "Electric room htrs" returns Tariff_10.
            If IsMH_ElectricCPSU(strPrimaryHeatingType4) Or IsMH_DirectActingElectricBoiler(strPrimaryHeatingType4) Or strBoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Or IsMH_HeatPump(strPrimaryHeatingType3) Or strPrimaryHeatingType3 = "Electric room htrs" Then
                Return Tariff_10    'Economy 10
            ElseIf strMeterType = "Dual" Then
                Return Tariff_7     'Economy 7
            ElseIf strPrimaryHeatingType3 = "Electric underfloor htg" And (strPrimaryHeatingType4 = "In concrete slab" Or strPrimaryHeatingType4 = "Integrated") Then
                Return Tariff_7     'Economy 7
            ElseIf strPrimaryHeatingType3 = "Storage rads off peak" Then
                Return Tariff_7     'Economy 7
            Else
                Return Tariff_Standard
            End If
        ElseIf strMeterType = Tariff_24 Then
            Return Tariff_24        'Economy 24
        Else
            Return Tariff_Standard  'Standard
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the array without the record at intDeleteIndex, counting from slot 0. An index
    ''' outside the array keeps every record. If the only record is removed, objnewEnvs stays
    ''' Nothing and Envelopes becomes Nothing.
    ''' </summary>
    Private Sub RDDeleteEnvelope(ByRef objData As SAP2009Data, ByVal intDeleteIndex As Integer)

        Dim objEnv As SAP2009Data_Envelopes = Nothing
        Dim objnewEnvs() As SAP2009Data_Envelopes = Nothing

        Dim intIndex As Integer = 0
        Dim intNewIndex As Integer = 0

        For Each objEnv In objData.Envelopes
            If intIndex <> intDeleteIndex Then
                ' The array grows by one slot per kept record, so removal costs time in proportion
                ' to the square of the record count.
                ReDim Preserve objnewEnvs(intNewIndex)
                objnewEnvs(intNewIndex) = objEnv
                intNewIndex += 1
            End If
            intIndex += 1
        Next

        objData.Envelopes = objnewEnvs

    End Sub
    ''' <summary>
    ''' Assigns the next EnvelopeCode and resizes the array to exactly intEnvCount + 1 slots before
    ''' storing. Any entries above that position are dropped, and slot 0 is never written here.
    ''' </summary>
    Private Sub RDAddEnvelope(ByRef objData As SAP2009Calculations.SAP2009Data, ByVal objEnv As SAP2009Data_Envelopes)

        intEnvCount += 1
        objEnv.EnvelopeCode = intEnvCount
        ReDim Preserve objData.Envelopes(intEnvCount)
        objData.Envelopes(intEnvCount) = objEnv

    End Sub
    ''' <summary>
    ''' The U-value comes from RDCalculateWallUValue using region, age band, construction and
    ''' insulation. The new position is returned through intWallIndex.
    ''' </summary>
    Private Sub RDAddExternalWall(ByRef objData As SAP2009Data, ByRef intWallIndex As Integer, ByVal strName As String, ByVal strRegion As String, ByVal strAgeBand As String, ByVal strWallConstruction As String, ByVal strWallInsulation As String)

        Dim objEnv As SAP2009Data_Envelopes

        objEnv.EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_ExternalWall
        objEnv.Name = strName
        objEnv.Storey = 0
        objEnv.Height = 0
        objEnv.Perimeter = 0
        objEnv.KValue = 0
        objEnv.UValue = RDCalculateWallUValue(strRegion, strAgeBand, strWallConstruction, strWallInsulation)
        RDAddEnvelope(objData, objEnv)

        intWallIndex = intEnvCount

    End Sub
    ''' <summary>
    ''' Stored as a flat roof with the given area and U-value; the new position is returned through
    ''' intRoofIndex.
    ''' </summary>
    Private Sub RdAddRoof(ByRef objData As SAP2009Calculations.SAP2009Data, ByRef intRoofIndex As Integer, ByVal strName As String, ByVal dblArea As Double, ByVal dblUValue As Double)

        Dim objEnv As SAP2009Data_Envelopes

        objEnv.EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_FlatRoof
        objEnv.Name = strName
        objEnv.Storey = 0
        objEnv.Area = dblArea
        objEnv.Height = 0
        objEnv.Perimeter = 0
        objEnv.KValue = 0
        objEnv.UValue = dblUValue
        RDAddEnvelope(objData, objEnv)

        intRoofIndex = intEnvCount

    End Sub
    ''' <summary>
    ''' intStorey counts from 0, so storey n is added only when the dwelling has at least n + 1
    ''' storeys. With two storeys, storeys 0 and 1 are added and storey 2 is skipped, which leaves
    ''' intFloorIndex unchanged.
    ''' </summary>
    Private Sub RDAddInternalFloor(ByRef objData As SAP2009Data, ByRef intFloorIndex As Integer, ByVal strName As String, ByVal intStorey As Integer, ByVal intNoOfStoreys As Integer, ByVal dblFloorArea As Double, ByVal dblFloorHeight As Double, ByVal dblFloorPerimeter As Double)

        Dim objEnv As SAP2009Data_Envelopes
        Dim intStoreys As Integer = intStorey + 1

        If intNoOfStoreys >= intStoreys Then
            objEnv.EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_InternalFloor
            objEnv.Name = strName
            objEnv.Storey = intStorey
            objEnv.Area = dblFloorArea
            objEnv.Height = dblFloorHeight
            objEnv.Perimeter = dblFloorPerimeter
            objEnv.UValue = 0
            objEnv.KValue = 0

            RDAddEnvelope(objData, objEnv)

            intFloorIndex = intEnvCount
        End If


    End Sub

    ''' <summary>
    ''' Skipped when the age band is s_NA. Otherwise the record sits one storey above the top storey
    ''' with a fixed 2.45 height and no perimeter, and its area is added to the running total floor
    ''' area.
    ''' </summary>
    Private Sub RDAddRoofFloor(ByRef objData As SAP2009Data, ByRef intRoofFloorIndex As Integer, ByVal strName As String, ByVal strAgeBand As String, ByVal intNoOfStoreys As Integer, ByVal dblFloorArea As Double, ByRef dblTFA As Double)

        Dim objEnv As SAP2009Data_Envelopes

        If strAgeBand <> s_NA Then
            objEnv.EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_InternalFloor
            objEnv.Name = strName
            objEnv.Storey = intNoOfStoreys + 1
            objEnv.Area = dblFloorArea
            objEnv.Height = 2.45
            objEnv.Perimeter = 0
            objEnv.UValue = 0
            objEnv.KValue = 0
            RDAddEnvelope(objData, objEnv)

            intRoofFloorIndex = intEnvCount
            dblTFA = dblTFA + objEnv.Area
        End If

    End Sub


    ''' <summary>
    ''' Stored as an external wall with the given area and U-value; the new position is returned
    ''' through intRoofWallIndex.
    ''' </summary>
    Private Sub RdAddRoofWall(ByRef objData As SAP2009Calculations.SAP2009Data, ByRef intRoofWallIndex As Integer, ByVal strName As String, ByVal dblArea As Double, ByVal dblUValue As Double)

        Dim objEnv As SAP2009Data_Envelopes

        objEnv.EnvelopeTypeCode = sapEnvelopeType.sapEnvelopeType_ExternalWall
        objEnv.Name = strName
        objEnv.Storey = 0
        objEnv.Area = dblArea
        objEnv.Height = 0
        objEnv.Perimeter = 0
        objEnv.KValue = 0
        objEnv.UValue = dblUValue
        RDAddEnvelope(objData, objEnv)

        intRoofWallIndex = intEnvCount

    End Sub


    ''' <summary>
    ''' Works on the record at intEnvCount, so it assumes RDAddInternalFloor was just called with
    ''' the same storey arguments. The same storey test skips both when that add was skipped.
    ''' </summary>
    Private Sub RDConvertToInternalDimensions(ByRef objData As SAP2009Data, ByVal objRdData As RdSAP2009Data, ByVal intStorey As Integer, ByVal intNoOfStoreys As Integer, ByRef dblTFA As Double, ByRef dblPratio As Double, ByRef dblAratio As Double, ByVal dblWallThickness As Double, ByVal dblTotalPerimeter As Double, ByVal dblTotalArea As Double)

        Dim intStoreys As Integer = intStorey + 1

        ' For externally measured dwellings, ratios come from the dwelling's total perimeter and
        ' area, then scale the floor just added. The ratios also go back to the caller through
        ' dblPratio and dblAratio.
        If objRdData.DimensionType = "External" And intNoOfStoreys >= intStoreys Then
            RDCalculateInternalDimensionsRatio(dblPratio, dblAratio, dblWallThickness, dblTotalPerimeter, dblTotalArea, objRdData.DwellingType2)
            With objData.Envelopes(intEnvCount)
                .Area = .Area * dblAratio
                .Perimeter = .Perimeter * dblPratio
            End With
        End If

        ' The area is counted after any scaling, so an area ratio of 0.9 on a 50 m² floor adds 45
        ' to the total floor area.
        If intNoOfStoreys >= intStoreys Then
            dblTFA = dblTFA + objData.Envelopes(intEnvCount).Area
        End If

    End Sub
    ''' <summary>
    ''' Maps the s_NA value to the display text "N/A" and returns any other value unchanged.
    ''' </summary>
    Public Function NotApplicableToNA(ByVal strValue As String) As String
        If strValue = s_NA Then
            NotApplicableToNA = "N/A"
        Else
            NotApplicableToNA = strValue
        End If
    End Function
    ''' <summary>
    ''' True when Contains finds "Double", "Secondary" or "Triple" in the window type, so secondary
    ''' and triple glazing are treated as double here.
    ''' </summary>
    Public Function RDIsDoubleGlazed(ByVal strWindowType As String) As Boolean
        RDIsDoubleGlazed = False
        If Contains(strWindowType, "Double") Or _
            Contains(strWindowType, "Secondary") Or Contains(strWindowType, "Triple") Then

            RDIsDoubleGlazed = True
        End If
    End Function
    ''' <summary>
    ''' Turns external perimeter and area into internal values using the wall thickness and dwelling
    ''' type, then returns internal over external as the two ratios. A dwelling type matching no
    ''' branch leaves both internal values at 0, so both ratios come out 0.
    ''' </summary>
    Public Sub RDCalculateInternalDimensionsRatio(ByRef dblPratio As Double, ByRef dblAratio As Double, ByVal dblWallThicknessMain As Double, ByVal dblFloorPerimeter As Double, _
                                                   ByVal dblFloorArea As Double, ByVal strDwellingType2 As String)

        'variables representing floor perimeter (fpe) and floor area (fa)

        Dim fpe, fa As Double
        Dim area, q As Double
        Dim dbpict As Double


        fpe = dblFloorPerimeter
        fa = dblFloorArea

        ' Worked example for a detached dwelling with perimeter 40, area 100 and wall 0.3: the
        ' internal perimeter is 37.6 and the internal area is 100 − 11.28 − 0.36 = 88.36. That
        ' gives ratios 0.94 and 0.8836.
        If strDwellingType2 = "Detached" Then
            'internal perimeter calc detatched

            dbpict = fpe - 8 * dblWallThicknessMain

            'intral area calc detatched
            'floor_area - (pict* main_wall_thickness) -  (4* main_wall_thickness^2))
            area = fa - dblWallThicknessMain * dbpict - 4 * (dblWallThicknessMain ^ 2)

        ElseIf strDwellingType2 = "Semi-Detached" Or strDwellingType2 = "End-Terrace" Then

            ' internal perimeter calc semi and end-terr
            If fpe ^ 2 > 8 * fa Then
                ' q is the smaller root of x² − fpe·x + 2·fa = 0. For example, perimeter 30, area
                ' 50 and wall 0.3 give q 3.82, internal perimeter 28.5 and internal area about
                ' 40.70.
                dbpict = fpe - 5 * dblWallThicknessMain
                q = 0.5 * (fpe - Math.Sqrt(fpe ^ 2 - 8 * fa))
                'internal area end-terr and semi

                'floor_area-(main_wall_thickness*(perimeter_semi_and_ender+q/2))+(3*main_wall_thickness^2)}
                area = fa - dblWallThicknessMain * (fpe + 0.5 * q) + 3 * (dblWallThicknessMain ^ 2)
            Else
                ' Taken when fpe² is at most 8·fa, which also keeps the square root above from
                ' receiving a negative value.
                dbpict = fpe - 3 * dblWallThicknessMain
                area = fa - dblWallThicknessMain * fpe + 3 * (dblWallThicknessMain ^ 2)

            End If

        ElseIf strDwellingType2 = "Mid-Terrace" Then

            ' Example: perimeter 20, area 50 and wall 0.3 give internal perimeter 19.4 and area 50
            ' − 0.3 × 25 + 0.18 = 42.68. The ratios are 0.97 and 0.8536.
            dbpict = fpe - 2 * dblWallThicknessMain
            'floor_area - ((perimeter_mid_and_enc+2*floor_area/perimeter_mid_and_enc)* main_wall_thickness)  + 2* main_wall_thickness^2 }
            area = fa - dblWallThicknessMain * (fpe + 2 * fa / fpe) + 2 * (dblWallThicknessMain ^ 2)

        ElseIf strDwellingType2 = "Enclosed End-Terrace" Then

            ' internal perimeter calc enc mid

            dbpict = fpe - 3 * dblWallThicknessMain
            ' The area formula here uses no fa/fpe term, unlike the mid-terrace and enclosed
            ' mid-terrace formulas.
            area = fa - 1.5 * dblWallThicknessMain * fpe + 2.25 * (dblWallThicknessMain ^ 2)
        ElseIf strDwellingType2 = "Enclosed Mid-Terrace" Then
            ' inernal perimeter calc enc mid
            dbpict = fpe - dblWallThicknessMain
            ' Only one wall thickness comes off the perimeter. The area uses fa/fpe plus 1.5 times
            ' the perimeter.
            area = fa - dblWallThicknessMain * (fa / fpe + 1.5 * fpe) + 1.5 * (dblWallThicknessMain ^ 2)
        End If
        ' A zero external perimeter or area makes these divisions non-finite.
        dblPratio = dbpict / fpe
        dblAratio = area / fa


    End Sub


End Class
