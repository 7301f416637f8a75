' Converts the free-text values chosen for a dwelling assessment into the numeric or string codes
' used when building XML output. This covers heating system, boiler data source, flue, emitters,
' room-in-roof insulation, glazing, storey, corridor, flat level, ventilation, transaction type
' and recommendation cost. Each function is an independent lookup with no shared state, so the XML
' writer can call them in any order. Most of them throw an exception naming the unmatched value
' rather than returning a default. A nested structure holds 22 lettered improvement-measure slots
' and exposes the Selected and Letter of one slot, picked by SelectedIndex. Option Compare Text
' makes the = and Select Case string comparisons case-insensitive, but not the StartsWith and
' Contains calls, which stay case-sensitive.
Option Compare Text

Imports RdSAP2009.Utilities.SAP2009Utilities

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

#Region "XML Output Creation Functions"
    ''' <summary>
    ''' Branches are tested in order and the first match wins, so a "None" HeatingType1 yields 1
    ''' whatever the group, and a heat-pump database source yields 4 or 5 before groups 2 to 7 are
    ''' looked at. The result is held in the function-name variable, which starts at 0; if no branch
    ''' matches it stays 0 and the check at the end throws. HeatingGroup is a string compared with
    ''' numbers, which converts it to a number, so a non-numeric group reaching those tests raises a
    ''' cast exception.
    ''' </summary>
    Private Function MainHeatingCategoryCode( _
            ByVal EfficiencySource As String, _
            ByVal HeatingGroup As String, _
            ByVal HeatingType1 As String, _
            ByVal HeatingType3 As String, _
            ByVal EmitterType As String) _
            As Integer

        If HeatingType1 = "None" Then
            MainHeatingCategoryCode = 1

        ElseIf HeatingGroup = 1 Then
            ' Within group 1 only the source matters: BOILER_SOURCE_DATABASE_COGEN gives 3, any
            ' other source gives 2. IIf returns Object, which is converted implicitly to Integer
            ' on assignment.
            MainHeatingCategoryCode = IIf(EfficiencySource = BOILER_SOURCE_DATABASE_COGEN, 3, 2)

        ElseIf EfficiencySource = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
            ' Database heat pumps split on emitter alone, regardless of HeatingGroup: "Warm air
            ' system" gives 5, any other emitter text gives 4.
            MainHeatingCategoryCode = IIf(EmitterType = "Warm air system", 5, 4)

        ElseIf HeatingGroup = 2 Then 'room heaters
            MainHeatingCategoryCode = 4

        ElseIf HeatingGroup = 3 Then 'panel heating
            MainHeatingCategoryCode = 6

        ElseIf HeatingGroup = 4 Then 'electric storage heating
            MainHeatingCategoryCode = 7

        ElseIf HeatingGroup = 7 Then
            ' For group 7, HeatingType3 equal to "Electric underfloor htg" (in any casing) gives
            ' 8; every other type in the group gives 11.
            MainHeatingCategoryCode = IIf(HeatingType3 = "Electric underfloor htg", 8, 11)

        ElseIf HeatingGroup = 5 Then
            ' Group 5 gives 5 when IsMH_HeatPumpDrySystem accepts HeatingType3, the same value as
            ' the warm-air database heat pump above; other group-5 types give 9.
            MainHeatingCategoryCode = IIf(IsMH_HeatPumpDrySystem(HeatingType3), 5, 9)

        ElseIf HeatingGroup = 6 Then 'micro CHP
            MainHeatingCategoryCode = 10

        End If

        ' Reached with 0 when HeatingType1 is not "None" and no branch matched, e.g. HeatingGroup
        ' "8" with a source other than the heat-pump database.
        If MainHeatingCategoryCode <= 0 Then
            Throw New Exception("Unable to find a match for MainHeatingCategoryCode")
        Else
            Return MainHeatingCategoryCode
        End If

    End Function
    ''' <summary>
    ''' Returns 1 for database-sourced efficiencies and 2 for list-sourced ones, with two overrides
    ''' checked first. Both arguments must be non-Nothing, because "And" evaluates both StartsWith
    ''' calls even when the first is False.
    ''' </summary>
    Private Function BoilerDataSourceCode( _
        ByVal BoilerSelect As String, _
        ByVal HeatingType1 As String) _
        As Integer

        ' A community scheme with any source starting "Manufacturers " counts as 2, even though
        ' "Manufacturers Declared Value" alone maps to 1 below. These StartsWith tests are
        ' case-sensitive despite Option Compare Text.
        If HeatingType1.StartsWith("Community scheme") And BoilerSelect.StartsWith("Manufacturers ") Then
            Return 2

        ElseIf BoilerSelect = s_NA And HeatingType1 = "None" Then
            Return 2

        Else
            Select Case BoilerSelect
                ' The named constants and several literal source labels all map to 1. Any source
                ' not listed here and not BOILER_SOURCE_LIST throws with the offending value in
                ' the message.
                Case "Manufacturers Data - SEDBUK 2009", BOILER_SOURCE_DATABASE_GAS, BOILER_SOURCE_DATABASE_COOKER, BOILER_SOURCE_DATABASE_COGEN, _
                    "Boiler Efficiency Database (Gas-LPG-Oil)", "Boiler Efficiency Database (Micro-Cogeneration)", "Manufacturers Declared Value", "Boiler Efficiency Database (Cooker Boilers)", _
                    BOILER_SOURCE_DATABASE_HEAT_PUMP

                    Return 1 'database

                Case BOILER_SOURCE_LIST
                    Return 2 ' list

                Case Else
                    Throw New Exception("Invalid BoilerDataSourceCode """ & BoilerSelect & """")

            End Select
        End If

    End Function
    ''' <summary>
    ''' Only "Open" and "Room Sealed" (case-insensitive) are accepted; any other text throws.
    ''' </summary>
    Private Function BoilerFlueTypeCode(ByVal value As String) As Integer
        Select Case value
            Case "Open"
                Return 1
            Case "Room Sealed"
                Return 2
            Case Else
                Throw New Exception("Invalid BoilerFlueTypeCode """ & value & """")
        End Select
    End Function
    ''' <summary>
    ''' Electric underfloor main heating forces 2, the same as an "Underfloor" emitter, whatever
    ''' emitter text was supplied; that is why this check comes before the Select.
    ''' </summary>
    Private Function HeatEmitterCode(ByVal strEmitterType As String, ByVal strPrimaryHeatingType3 As String) As Integer
        If IsMH_ElectricUnderfloor(strPrimaryHeatingType3) Then Return 2

        Select Case strEmitterType
            Case "Radiators"
                Return 1
            Case "Underfloor"
                Return 2
            Case "Fan coil units"
                Return 4
            ' This case has no body. VB does not fall through, so these three values leave the
            ' Select and reach Return 0, meaning no emitter code, instead of throwing like
            ' unrecognised text.
            Case "Warm air system", s_NA, "Not relevant (supplies DHW only)"
            Case Else
                Throw New Exception("Invalid HeatEmitterCode """ & strEmitterType & """")
        End Select

        Return 0
    End Function

    ''' <summary>
    ''' Returns a string because the unknown-thickness case yields "NI" rather than a number. Only
    ''' "All Elements" looks at the wall thickness; for the other types the thickness argument is
    ''' ignored. DistributionLossSource_Unknown is the text matched for an unknown insulation type,
    ''' which gives "0".
    ''' </summary>
    Private Function RoomInRoofInsulationCode(ByVal RoomsInRoofInsulationType As String, ByVal RoomsInRoofWallInsulationThickness As String) As String

        Select Case RoomsInRoofInsulationType
            Case DistributionLossSource_Unknown
                Return "0"
            Case "None", s_NA
                Return "1"
            Case "Flat Ceiling Only"
                Return "2"
            Case "All Elements"

                ' The thickness must be exactly one of the listed values. For example, "All
                ' Elements" with "100mm" gives "4", an unknown or s_NA thickness gives "NI", and
                ' "75mm" throws.
                If RoomsInRoofWallInsulationThickness = "50mm" Then
                    Return "3"
                ElseIf RoomsInRoofWallInsulationThickness = "100mm" Then
                    Return "4"
                ElseIf RoomsInRoofWallInsulationThickness = "150mm" Then
                    Return "5"
                ElseIf RoomsInRoofWallInsulationThickness = DistributionLossSource_Unknown Or RoomsInRoofWallInsulationThickness = s_NA Then
                    Return "NI"
                Else
                    Throw New Exception("Invalid RoomInRoofInsulationCode thickness unknown " & RoomsInRoofWallInsulationThickness)
                End If

            Case Else
                Throw New Exception("Invalid RoomInRoofInsulationCode """ & RoomsInRoofInsulationType & """")
        End Select

    End Function

    ''' <summary>
    ''' The first test uses String.Contains, which is case-sensitive, so only values containing
    ''' "Double" in that exact case reach the inner Select. There, each dated variant collapses onto
    ''' one of three codes. s_NA gives "ND" rather than a number, which is why the result is a
    ''' string.
    ''' </summary>
    Private Function GlazingInstalledCode(ByVal value As String) As String

        If value.Contains("Double") Then
            Select Case value
                Case "A] Double, Pre 2002", "A] Double, Pre 2003", "A] Double, Pre 2006"
                    Return "1"
                Case "B] Double, 2002 or Later", "B] Double, 2003 or Later", "B] Double, 2006 or Later"
                    Return "2"
                Case "C] Double, Unknown Date"
                    Return "3"
                ' A value containing "Double" that is not one of the seven listed labels throws
                ' here, and this message does not include the value.
                Case Else
                    Throw New Exception("Invalid GlazingInstalledCode")
            End Select

        ElseIf value = "D] Secondary" Then
            Return "4"
        ElseIf value = "E] Single" Then
            Return "5"
        ElseIf value = "F] Triple" Then
            Return "6"
        ElseIf value = s_NA Then
            Return "ND"
        Else
            Throw New Exception("Invalid GlazingTypeCode """ & value & """")
        End If

    End Function

    ''' <summary>
    ''' Accepts either the numeric or the Boolean text form of the flag: "0" or "False" gives 1, and
    ''' "1" or "True" gives 2. Under Option Compare Text, "true" also matches.
    ''' </summary>
    Private Function WindowTypeCode(ByVal value As String) As Integer
        Select Case value
            Case "0", "False"
                Return 1
            Case "1", "True"
                Return 2
            Case Else
                Throw New Exception("Invalid WindowTypeCode """ & value & """")
        End Select
    End Function
    ''' <summary>
    ''' Never throws. A "Basement" dwelling type gives "-1" whatever the floor level, floors 0 to 9
    ''' are zero-padded to two characters, 10 to 20 pass through unchanged, and everything else
    ''' becomes "20+".
    ''' </summary>
    Private Function BlockStoreyCode(ByVal BlockFloorLevel As String, ByVal DwellingType2 As String) As String
        If DwellingType2 = "Basement" Then Return "-1"

        Select Case BlockFloorLevel
            Case "0"
                Return "00"
            Case "1"
                Return "01"
            Case "2"
                Return "02"
            Case "3"
                Return "03"
            Case "4"
                Return "04"
            Case "5"
                Return "05"
            Case "6"
                Return "06"
            Case "7"
                Return "07"
            Case "8"
                Return "08"
            Case "9"
                Return "09"
            Case "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"
                Return BlockFloorLevel
            ' Case Else catches more than floors above 20: empty, negative, non-numeric or padded
            ' input such as "05" also becomes "20+".
            Case Else
                Return "20+"
        End Select

    End Function
    ''' <summary>
    ''' "No Corridor" maps to 0, so 0 is a valid result here rather than a failure marker;
    ''' unrecognised text throws.
    ''' </summary>
    Private Function HeatLossCorridorCode(ByVal value As String) As Integer
        Select Case value
            Case "No Corridor"
                Return 0
            Case "Heated Corridor"
                Return 1
            Case "Unheated Corridor"
                Return 2
            Case Else
                Throw New Exception("unknown HeatLossCorridorCode """ & value & """")
        End Select
    End Function
    ''' <summary>
    ''' Here too 0 is a valid code, the one for "Basement"; any text not listed throws.
    ''' </summary>
    Private Function FlatLevelCode(ByVal value As String) As Integer
        Select Case value
            Case "Basement"
                Return 0
            Case "Ground-Floor"
                Return 1
            Case "Mid-Floor"
                Return 2
            Case "Top-Floor"
                Return 3
            Case Else
                Throw New Exception("unknown FlatLevelCode """ & value & """")
        End Select
    End Function
    ''' <summary>
    ''' Several labels share each code: "Natural" and positive input from the loft give 0,
    ''' heat-recovery systems give 1, and other mechanical systems and positive input from outside
    ''' give 2. Comparisons are case-insensitive under Option Compare Text, so both casings of
    ''' "Mechanical with heat recovery" match, as would any other casing.
    ''' </summary>
    Private Function VentilationTypeCode(ByVal value As String) As Integer
        Select Case value
            Case "Natural", "Positive input (from loft space)"
                Return 0
            Case "Mechanical with Heat Recovery", "Mechanical with heat recovery", "Balanced mechanical (heat recovery)"
                Return 1
            Case "Mechanical", "Mechanical extract (centralised)", "Mechanical extract (decentralised)", "Balanced mechanical (no heat recovery)", "Positive input (from outside)"
                Return 2
            Case Else
                Throw New Exception("Invalid VentilationTypeCode provided """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' Returns the code as a string. "Marketed Sale" and "Single Survey" share "1", and any other
    ''' transaction text throws.
    ''' </summary>
    Private Function TransactionType(ByVal value As String) As String
        Select Case value
            Case "Marketed Sale", "Single Survey"
                Return "1"
            Case "Non-Marketed Sale"
                Return "2"
            Case "Rental (Social)"
                Return "3"
            Case "Rental (Private)"
                Return "4"
            Case "Not Sale or Rental"
                Return "5"
            Case Else
                Throw New Exception("Invalid transactiontype """ & value & """")
        End Select
    End Function

    ''' <summary>
    ''' Maps the three enum members to 1, 2 and 3. Case Else catches an integer cast to
    ''' RecommendationCost that is not one of those members.
    ''' </summary>
    Private Function RecommendationCategoryCode(ByVal value As RecommendationCost) As Integer
        Select Case value
            Case RecommendationCost.Lower
                Return 1
            Case RecommendationCost.Higher
                Return 2
            Case RecommendationCost.Further
                Return 3
            Case Else
                Throw New Exception("Unknown RecommendationCategoryCode value assigned")
        End Select
    End Function

    'v1.2 Carbon In Homes

    Partial Public Structure sCarbonInHomes_Def
        ''' <summary>
        ''' Index constants for the 22 lettered slots: A_Index is 21 - 21 = 0 and V_Index is 21, so
        ''' valid indexes run from 0 to 21 even though NoOfImprovements is 21. Because this is a
        ''' Structure, all fields are copied on assignment, so SelectedIndex must be set on the same
        ''' variable whose Selected or Letter is then read or written.
        ''' </summary>
        Const NoOfImprovements As Integer = 21
        Const A_Index = NoOfImprovements - 21
        Const B_Index = NoOfImprovements - 20
        Const C_Index = NoOfImprovements - 19
        Const D_Index = NoOfImprovements - 18
        Const E_Index = NoOfImprovements - 17
        Const F_Index = NoOfImprovements - 16
        Const G_Index = NoOfImprovements - 15
        Const H_Index = NoOfImprovements - 14
        Const I_Index = NoOfImprovements - 13
        Const J_Index = NoOfImprovements - 12
        Const K_Index = NoOfImprovements - 11
        Const L_Index = NoOfImprovements - 10
        Const M_Index = NoOfImprovements - 9
        Const N_Index = NoOfImprovements - 8
        Const O_Index = NoOfImprovements - 7
        Const P_Index = NoOfImprovements - 6
        Const Q_Index = NoOfImprovements - 5
        Const R_Index = NoOfImprovements - 4
        Const S_Index = NoOfImprovements - 3
        Const T_Index = NoOfImprovements - 2
        Const U_Index = NoOfImprovements - 1
        Const V_Index = NoOfImprovements

        ''' <summary>
        ''' Chooses which lettered slot the Selected and Letter properties route to. It is not
        ''' range-checked: outside 0 to 21 the getters return False or "" and the setters change
        ''' nothing.
        ''' </summary>
        Public SelectedIndex As Integer
        Public ProjectCode As Integer
        Public AssessmentName As String
        Public AssessmentDate As DateTime
        Public AssessmentType As String
        Public SubsetType As String
        Public SubsetName As String
        ''' <summary>
        ''' Each letter from A to V has three fields: whether the measure is chosen, its letter text
        ''' and its measure text. The properties below reach the first two through SelectedIndex.
        ''' </summary>
        Public A_Selected As Boolean
        Public A_Letter As String
        Public A_Measure As String
        Public B_Selected As Boolean
        Public B_Letter As String
        Public B_Measure As String
        Public C_Selected As Boolean
        Public C_Letter As String
        Public C_Measure As String
        Public D_Selected As Boolean
        Public D_Letter As String
        Public D_Measure As String
        Public E_Selected As Boolean
        Public E_Letter As String
        Public E_Measure As String
        Public F_Selected As Boolean
        Public F_Letter As String
        Public F_Measure As String
        Public G_Selected As Boolean
        Public G_Letter As String
        Public G_Measure As String
        Public H_Selected As Boolean
        Public H_Letter As String
        Public H_Measure As String
        Public I_Selected As Boolean
        Public I_Letter As String
        Public I_Measure As String
        Public J_Selected As Boolean
        Public J_Letter As String
        Public J_Measure As String
        Public K_Selected As Boolean
        Public K_Letter As String
        Public K_Measure As String
        Public L_Selected As Boolean
        Public L_Letter As String
        Public L_Measure As String
        Public M_Selected As Boolean
        Public M_Letter As String
        Public M_Measure As String
        Public N_Selected As Boolean
        Public N_Letter As String
        Public N_Measure As String
        Public O_Selected As Boolean
        Public O_Letter As String
        Public O_Measure As String
        Public P_Selected As Boolean
        Public P_Letter As String
        Public P_Measure As String
        Public Q_Selected As Boolean
        Public Q_Letter As String
        Public Q_Measure As String
        Public R_Selected As Boolean
        Public R_Letter As String
        Public R_Measure As String
        Public S_Selected As Boolean
        Public S_Letter As String
        Public S_Measure As String
        Public T_Selected As Boolean
        Public T_Letter As String
        Public T_Measure As String
        Public U_Selected As Boolean
        Public U_Letter As String
        Public U_Measure As String
        Public V_Selected As Boolean
        Public V_Letter As String
        Public V_Measure As String
        Public Property Selected() As Boolean
            Get
                ' The getter goes through Integer: CInt(True) is -1 and CInt(False) is 0, and
                ' CBool turns -1 back into True and 0 into False. For example, SelectedIndex 3
                ' with D_Selected True returns True. retVal starts at 0, so an unmatched index
                ' returns False.
                Dim retVal As Integer = 0
                Select Case SelectedIndex
                    Case A_Index ' 0 
                        retVal = CInt(A_Selected)
                    Case B_Index ' 1 
                        retVal = CInt(B_Selected)
                    Case C_Index ' 2 
                        retVal = CInt(C_Selected)
                    Case D_Index ' 3 
                        retVal = CInt(D_Selected)
                    Case E_Index ' 4 
                        retVal = CInt(E_Selected)
                    Case F_Index ' 5 
                        retVal = CInt(F_Selected)
                    Case G_Index ' 6 
                        retVal = CInt(G_Selected)
                    Case H_Index ' 7 
                        retVal = CInt(H_Selected)
                    Case I_Index ' 8 
                        retVal = CInt(I_Selected)
                    Case J_Index ' 9 
                        retVal = CInt(J_Selected)
                    Case K_Index ' 10 
                        retVal = CInt(K_Selected)
                    Case L_Index ' 11 
                        retVal = CInt(L_Selected)
                    Case M_Index ' 12 
                        retVal = CInt(M_Selected)
                    Case N_Index ' 13 
                        retVal = CInt(N_Selected)
                    Case O_Index ' 14 
                        retVal = CInt(O_Selected)
                    Case P_Index ' 15 
                        retVal = CInt(P_Selected)
                    Case Q_Index ' 16 
                        retVal = CInt(Q_Selected)
                    Case R_Index ' 17 
                        retVal = CInt(R_Selected)
                    Case S_Index ' 18 
                        retVal = CInt(S_Selected)
                    Case T_Index ' 19 
                        retVal = CInt(T_Selected)
                    Case U_Index ' 20 
                        retVal = CInt(U_Selected)
                    Case V_Index ' 21 
                        retVal = CInt(V_Selected)
                End Select
                Return CBool(retVal)
            End Get
            Set(ByVal value As Boolean)
                ' Writes only the field for the current SelectedIndex; every other slot keeps its
                ' value.
                Select Case SelectedIndex
                    Case A_Index ' 0 
                        A_Selected = value
                    Case B_Index ' 1 
                        B_Selected = value
                    Case C_Index ' 2 
                        C_Selected = value
                    Case D_Index ' 3 
                        D_Selected = value
                    Case E_Index ' 4 
                        E_Selected = value
                    Case F_Index ' 5 
                        F_Selected = value
                    Case G_Index ' 6 
                        G_Selected = value
                    Case H_Index ' 7 
                        H_Selected = value
                    Case I_Index ' 8 
                        I_Selected = value
                    Case J_Index ' 9 
                        J_Selected = value
                    Case K_Index ' 10 
                        K_Selected = value
                    Case L_Index ' 11 
                        L_Selected = value
                    Case M_Index ' 12 
                        M_Selected = value
                    Case N_Index ' 13 
                        N_Selected = value
                    Case O_Index ' 14 
                        O_Selected = value
                    Case P_Index ' 15 
                        P_Selected = value
                    Case Q_Index ' 16 
                        Q_Selected = value
                    Case R_Index ' 17 
                        R_Selected = value
                    Case S_Index ' 18 
                        S_Selected = value
                    Case T_Index ' 19 
                        T_Selected = value
                    Case U_Index ' 20 
                        U_Selected = value
                    Case V_Index ' 21 
                        V_Selected = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Uses the same SelectedIndex dispatch as Selected, applied to the letter text of each
        ''' slot.
        ''' </summary>
        Public Property Letter() As String
            Get
                Select Case SelectedIndex
                    Case A_Index ' 0 
                        Return A_Letter
                    Case B_Index ' 1 
                        Return B_Letter
                    Case C_Index ' 2 
                        Return C_Letter
                    Case D_Index ' 3 
                        Return D_Letter
                    Case E_Index ' 4 
                        Return E_Letter
                    Case F_Index ' 5 
                        Return F_Letter
                    Case G_Index ' 6 
                        Return G_Letter
                    Case H_Index ' 7 
                        Return H_Letter
                    Case I_Index ' 8 
                        Return I_Letter
                    Case J_Index ' 9 
                        Return J_Letter
                    Case K_Index ' 10 
                        Return K_Letter
                    Case L_Index ' 11 
                        Return L_Letter
                    Case M_Index ' 12 
                        Return M_Letter
                    Case N_Index ' 13 
                        Return N_Letter
                    Case O_Index ' 14 
                        Return O_Letter
                    Case P_Index ' 15 
                        Return P_Letter
                    Case Q_Index ' 16 
                        Return Q_Letter
                    Case R_Index ' 17 
                        Return R_Letter
                    Case S_Index ' 18 
                        Return S_Letter
                    Case T_Index ' 19 
                        Return T_Letter
                    Case U_Index ' 20 
                        Return U_Letter
                    Case V_Index ' 21 
                        Return V_Letter
                End Select
                ' Reached only when SelectedIndex matches no slot. An in-range slot that was never
                ' assigned returns its field, which is Nothing, not "".
                Return ""
            End Get
            Set(ByVal value As String)
                Select Case SelectedIndex
                    Case A_Index ' 0 
                        A_Letter = value
                    Case B_Index ' 1 
                        B_Letter = value
                    Case C_Index ' 2 
                        C_Letter = value
                    Case D_Index ' 3 
                        D_Letter = value
                    Case E_Index ' 4 
                        E_Letter = value
                    Case F_Index ' 5 
                        F_Letter = value
                    Case G_Index ' 6 
                        G_Letter = value
                    Case H_Index ' 7 
                        H_Letter = value
                    Case I_Index ' 8 
                        I_Letter = value
                    Case J_Index ' 9 
                        J_Letter = value
                    Case K_Index ' 10 
                        K_Letter = value
                    Case L_Index ' 11 
                        L_Letter = value
                    Case M_Index ' 12 
                        M_Letter = value
                    Case N_Index ' 13 
                        N_Letter = value
                    Case O_Index ' 14 
                        O_Letter = value
                    Case P_Index ' 15 
                        P_Letter = value
                    Case Q_Index ' 16 
                        Q_Letter = value
                    Case R_Index ' 17 
                        R_Letter = value
                    Case S_Index ' 18 
                        S_Letter = value
                    Case T_Index ' 19 
                        T_Letter = value
                    Case U_Index ' 20 
                        U_Letter = value
                    Case V_Index ' 21 
                        V_Letter = value
                End Select
            End Set
        End Property
    End Structure

#End Region

End Class
