' Translates the free-text survey values held by the calculation into the short numeric or string
' codes used in XML output, one private function per field. Each function is a Select Case lookup
' that either returns a code or throws an Exception quoting the rejected value, so any unmapped
' input stops output instead of writing a default. Option Compare Text makes every string
' comparison here case-insensitive, so "gas" matches "Gas". Several functions share the constants
' DistributionLossSource_Unknown and s_NA, so each reads the "unknown" and "not applicable" inputs
' the same way.
Option Compare Text

Partial Public Class SAP2009Outputs
    Inherits RdSAP2009.SAP2009Calculations


#Region "Code Translations, convert hidden value to code"


    ''' <summary>
    ''' Only the first character matters, and it must be a letter from A to K, which is returned in
    ''' upper case. For example, "c (1930-1949)" returns "C". A null or empty value throws before
    ''' Substring is called, and any other first character also throws.
    ''' </summary>
    Private Function ConstructionDateCode(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Throw New Exception("Invalid ConstructionDateCode ""NULL""")
        Select Case value.Substring(0, 1).ToUpper
            Case "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K"
                Return value.Substring(0, 1).ToUpper
        End Select
        Throw New Exception("Invalid ConstructionDateCode """ & value & """")
    End Function

#Region "floor"
    ''' <summary>
    ''' The unknown constant maps to 0, and the known constructions map to 1 to 3.
    ''' </summary>
    Private Function FloorConstructionCode(ByVal value As String) As Integer
        Select Case value
            Case Is = DistributionLossSource_Unknown : Return 0
            Case Is = "Solid" : Return 1
            Case Is = "Suspended Timber" : Return 2
            Case Is = "Suspended Not Timber" : Return 3
            Case Else : Throw New Exception("Invalid FloorConstructionCode """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' Retro-fitted insulation (2) is kept apart from as-built (1), and unknown maps to 0.
    ''' </summary>
    Private Function FloorInsulationCode(ByVal value As String) As Integer
        Select Case value
            Case Is = DistributionLossSource_Unknown : Return 0
            Case Is = "As Built" : Return 1
            Case Is = "Retro Fitted" : Return 2
            Case Else : Throw New Exception("Invalid FloorInsulationCode """ & value & """")
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Codes 6 and 7 are never returned, so only these seven constructions pass.
    ''' </summary>
    Private Function WallConstructionCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "Stone (Granite or Whin)" : Return 1
            Case Is = "Stone (Sandstone)" : Return 2
            Case Is = "Solid Brick" : Return 3
            Case Is = "Cavity" : Return 4
            Case Is = "Timber Frame" : Return 5
            Case Is = "System Build" : Return 8
            Case Is = "Cob" : Return 9
            Case Else : Throw New Exception("Invalid WallConstructionCode """ & value & """")
        End Select
    End Function
    ''' <summary>
    ''' The timber-frame check runs before the Select. A not-applicable insulation on a timber frame
    ''' therefore returns 4, the as-built code. On any other construction, not applicable falls
    ''' through to 5, the same as unknown. Only WallConstruction decides that split.
    ''' </summary>
    Private Function WallInsulationCode(ByVal WallInsulation As String, ByVal WallConstruction As String) As Integer
        If WallInsulation = s_NA And WallConstruction = "Timber Frame" Then Return 4
        Select Case WallInsulation
            Case Is = "External" : Return 1
            Case Is = "Filled Cavity" : Return 2
            Case Is = "Internal" : Return 3
            Case Is = "As Built" : Return 4
            Case Is = DistributionLossSource_Unknown, s_NA : Return 5
            Case Else : Throw New Exception("Invalid WallInsulationCode """ & WallInsulation & """")
        End Select
    End Function

    ''' <summary>
    ''' Pitched slate or tile roofs split on loft access: true gives 4 and false gives 5. Code 2 is
    ''' never returned.
    ''' </summary>
    Private Function RoofTypeCode(ByVal roofconstruction As String, ByVal accesstoloft As Boolean) As Integer
        Select Case roofconstruction
            Case Is = "Flat" : Return 1
            Case Is = "Another Dwelling Above" : Return 3
            Case Is = "Pitched (Slates or Tiles)" : If accesstoloft Then Return 4 Else Return 5
            Case Is = "Pitched (Thatched)" : Return 6
            Case Is = "Same Dwelling Above" : Return 7
            Case Else : Throw New Exception("Invalid RoofTypeCode """ & roofconstruction & """")
        End Select
    End Function
    ''' <summary>
    ''' The result is a string so that not applicable can return "ND" next to the numeric codes.
    ''' </summary>
    Private Function RoofInsulationLocationCode(ByVal value As String) As String
        Select Case value
            Case Is = "Between Rafters" : Return "1"
            Case Is = "Between Joists" : Return "2"
            Case Is = "No Access" : Return "3"
            Case Is = DistributionLossSource_Unknown : Return "4"
            Case Is = "None" : Return "5"
            Case Is = "Flat Roof Insulation" : Return "6"
            Case Is = s_NA : Return "ND"
            Case Else : Throw New Exception("RoofInsulationLocationCode invalid """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' The insulation type is checked first, so an unknown type returns "NI" whatever the
    ''' thickness. For example, ("100mm", unknown) gives "NI", while ("100mm", omitted) gives
    ''' "100mm". The listed thicknesses pass through unchanged, "300mm" gains a "+", and "None"
    ''' becomes "0".
    ''' </summary>
    Private Function RoofInsulationThicknessCode(ByVal strInsulationThickness As String, Optional ByVal strInsulationType As String = Nothing) As String
        If strInsulationType = DistributionLossSource_Unknown Then Return "NI"
        Select Case strInsulationThickness
            Case Is = "None" : Return "0"
            Case Is = "12mm", "25mm", "50mm", "75mm", "100mm", "150mm", "200mm", "250mm" : Return strInsulationThickness
            Case Is = "300mm" : Return "300mm+"
            Case Is = DistributionLossSource_Unknown : Return "NI"
            Case Is = s_NA : Return "ND"
            Case Else : Throw New Exception("Invalid RoofInsulationThicknessCode """ & strInsulationThickness & """")
        End Select
    End Function
    ''' <summary>
    ''' Only three thicknesses are accepted here. Not applicable has no case and throws, unlike in
    ''' RoofInsulationThicknessCode.
    ''' </summary>
    Private Function FlatRoofInsulationThicknessCode(ByVal value As String) As String
        Select Case value
            Case Is = "None" : Return "0"
            Case Is = "50mm", "100mm", "150mm" : Return value
            Case Is = DistributionLossSource_Unknown : Return "NI"
            Case Else : Throw New Exception("Invalid FlatRoofInsulationThicknessCode """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' A value equal to Tariff_24 gets its own code, 4, which is separate from the unknown code, 3.
    ''' </summary>
    Private Function ElectricMeterTypeCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "Dual" : Return 1
            Case Is = "Single" : Return 2
            Case Is = DistributionLossSource_Unknown : Return 3
            Case Is = Tariff_24 : Return 4
            Case Else : Throw New Exception("Invalid ElectricMeterType Code """ & value & """")
        End Select
    End Function
    ''' <summary>
    ''' Codes 4 and 5 are never returned, and any floor description outside these six throws.
    ''' </summary>
    Private Function HeatLossFloorCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "Fully Exposed" : Return 1
            Case Is = "Above Unheated Space" : Return 2
            Case Is = "Above Partially Heated Space" : Return 3
            Case Is = "Another Dwelling Below" : Return 6
            Case Is = "Ground Floor" : Return 7
            Case Is = "Same Dwelling Below" : Return 8
            Case Else : Throw New Exception("unknown HeatLossFloorCode """ & value & """")
        End Select
    End Function

#Region "HeatingFuel, convert hidden value to code"
    ''' <summary>
    ''' The code depends on both flags. IsCommunity splits gas, LPG, oil, house coal and the
    ''' electricity variants into a community code from 20 to 25 and an individual code from 26 to
    ''' 33. IsSecondaryHeating turns plain wood pellets into 16. For example, ("Gas", True, False)
    ''' gives 20 and ("Gas", False, False) gives 26.
    ''' </summary>
    Private Function HeatingFuelTypeCode(ByVal value As String, ByVal IsCommunity As Boolean, ByVal IsSecondaryHeating As Boolean) As Integer
        Select Case value
            Case "None", s_NA : Return 0
            Case Is = "Bottled LPG" : Return 3
            Case Is = "Anthracite grains", "Anthracite nuts" : Return 5
            Case Is = "Wood logs" : Return 6
            Case Is = "Wood pellets" : If IsSecondaryHeating Then Return 16 Else Return 7
            Case Is = "Wood pellets (secondary heating)" : Return 16
            Case Is = "Wood chips" : Return 8
            Case Is = "Dual fuel (mineral and wood)" : Return 9
            Case Is = "Smokeless fuel" : Return 15
            Case Is = "LPG (subject to Special Condition 18)" : Return 17
            ' When the If condition on a matched case fails, no exception is raised. The Select
            ' ends, and the function returns the Integer default of 0, the same as "None". This
            ' also applies to B30D, Biomass and Biogas below.
            Case Is = "B30K" : If Not IsCommunity Then Return 18 'Exception for Community Heating 
            Case Is = "Bioethanol from any biomass source" : Return 19
            Case Is = "Gas" : If IsCommunity Then Return 20 Else Return 26
            Case Is = "LPG" : If IsCommunity Then Return 21 Else Return 27
            Case Is = "Oil" : If IsCommunity Then Return 22 Else Return 28
            Case Is = "B30D" : If IsCommunity Then Return 23 ' Exception for Community Heating 
            Case Is = "House coal" : If IsCommunity Then Return 24 Else Return 33
            ' Every electricity tariff wording, and Fuel_Unspecified, shares one code, so the
            ' tariff is not kept in this code.
            Case Is = "Electricity", "Electricity (7-hour on-peak)", "Electricity (7-hour off-peak)",
                    "Electricity (10-hour on-peak)", "Electricity (10-hour off-peak)", "Electricity (standard)",
                    "Electricity (standard tariff)", Fuel_Unspecified : If IsCommunity Then Return 25 Else Return 29
            Case Is = "Waste combustion" : Return 30
            Case Is = "Biomass" : If IsCommunity Then Return 31 ' Exception for Community Heating 
            Case Is = "Biogas (landfill or sewage gas)" : If IsCommunity Then Return 32 ' Exception for Community Heating 
            Case Is = "Biodiesel from any biomass source" : Return 34
            Case Is = "Biodiesel from used cooking oil" : Return 35
            Case Is = "Rapeseed oil" : Return 36
            Case Is = "Mineral oil or liquid biofuel" : Return 37
            Case Else : Throw New Exception("HeatingFuelTypeCode """ & value & """")
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Each thickness label becomes its millimetre value as an integer, so "38mm" returns 38.
    ''' </summary>
    Private Function CylinderThicknessCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "12mm" : Return 12
            Case Is = "25mm" : Return 25
            Case Is = "38mm" : Return 38
            Case Is = "50mm" : Return 50
            Case Is = "80mm" : Return 80
            Case Is = "120mm" : Return 120
            Case Is = "160mm" : Return 160
            Case Else : Throw New Exception("Invalid CylinderThicknessCode """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' "No Access" (0) is kept apart from "None" (1). The three size bands map to 2 to 4 in
    ''' ascending order of volume.
    ''' </summary>
    Private Function CylinderSizeCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "No Access" : Return 0
            Case Is = "None" : Return 1
            Case Is = "Normal (90-130 litres)" : Return 2
            Case Is = "Medium (131-170 litres)" : Return 3
            Case Is = "Large (Greater than 170 litres)" : Return 4
            Case Else : Throw New Exception("Invalid CylinderSizeCode """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' The three labels map to 0 to 2. Any other label, including an unknown one, throws.
    ''' </summary>
    Private Function CylinderInsulationTypeCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "None" : Return 0
            Case Is = "Foam" : Return 1
            Case Is = "Jacket" : Return 2
            Case Else : Throw New Exception("invalid string CylinderInsulationTypeCode """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' Dual immersion maps to 1 and single to 2, which is the reverse of the order the labels
    ''' suggest. The several spellings, including the off-peak ones, share a code.
    ''' </summary>
    Private Function ImmersionHeatingTypeCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "Electric single immersion", "Elec standard immersion", "Electric immersion", "Elec single immersion (7-hour off-peak)" : Return 2
            Case Is = "Electric dual immersion", "Elec dual immersion (7-hour off-peak)" : Return 1
            Case Else : Throw New Exception("Invalid ImmersionHeatingTypeCode """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' The main property is 0 and each extension returns its number in brackets. Labels past
    ''' "Extension (4)" throw.
    ''' </summary>
    Private Function BuildingPartCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "Main Property" : Return 0
            Case Is = "Extension (1)" : Return 1
            Case Is = "Extension (2)" : Return 2
            Case Is = "Extension (3)" : Return 3
            Case Is = "Extension (4)" : Return 4
            Case Else : Throw New Exception("Invalid BuildingPartCode specified """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' Half-storey heights are snapped to the nearest allowed band. "0.5 storey" rounds up to "1",
    ''' while "3.5 storey" and "4 storey" are capped at "3". The result is a string, so "1.5" keeps
    ''' its decimal point.
    ''' </summary>
    Private Function ConservatoryHeightCode(ByVal value As String) As String
        Select Case value
            Case Is = "0.5 storey", "1 storey" : Return "1"
            Case Is = "1.5 storey" : Return "1.5"
            Case Is = "2 storey" : Return "2"
            Case Is = "2.5 storey" : Return "2.5"
            Case Is = "3 storey", "3.5 storey", "4 storey" : Return "3"
            Case Else : Throw New Exception("ConservatoryHeightCode is invalid """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' "No Conservatory" is a valid input here and returns 1. So callers pass this label in when
    ''' there is no conservatory, instead of skipping the call.
    ''' </summary>
    Private Function ConservatoryTypeCode(ByVal value As String) As Integer
        Select Case value
            Case Is = "No Conservatory" : Return 1
            Case Is = "Separated, No Fixed Heaters" : Return 2
            Case Is = "Separated, Fixed Heaters" : Return 3
            Case Is = "Not Separated" : Return 4
            Case Else : Throw New Exception("Invalid ConservatoryTypeCode """ & value & """")
        End Select
    End Function

#End Region


End Class
