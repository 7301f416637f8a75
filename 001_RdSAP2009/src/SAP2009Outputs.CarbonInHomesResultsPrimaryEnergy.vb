' Gives the results structure one set of per-option properties that read and write whichever of 22
' lettered fields matches SelectedIndex, plus read-only "previous" properties that look one option
' back. Each read/write property maps index 0 to A_, 1 to B_ and so on up to 21 to V_, so
' SelectedIndex must be set before any get or set and decides which field is touched. The Previous
' properties use the same index shifted down by one, with index 0 reading the Current_ fields.
' Together they let a caller step through options and compare an option's primary energy with the
' option before it. An index outside 0 to 21 reads as 0 and discards writes.
Option Compare Text
Option Strict On
Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations


    ''' <summary>
    ''' Holds previous and indicative cost results.
    ''' </summary>
    Partial Structure sCarbonInHomes_Results

#Region "property wrappers"

        ''' <summary>
        ''' the predicted kWh for the currently selected option
        ''' </summary>
        Public Property PrimaryEnergy() As Double
            Get
                ' The local starts at 0 and is only returned when no Case matches, so it is the
                ' result for any SelectedIndex outside 0 to 21.
                Dim k As Double = 0
                ' The index picks the field directly: for example SelectedIndex = 3 returns
                ' D_PrimaryEnergy, and SelectedIndex = 21 returns V_PrimaryEnergy. Nothing here
                ' checks or clamps the index first.
                Select Case SelectedIndex
                    Case 0
                        ' Index 0 is the first option, A_, and each later index moves one letter
                        ' on. This lettering is shared by every read/write property in the
                        ' structure, so the same index always addresses the same option across
                        ' PrimaryEnergy, PrimaryEnergyM2, PrimaryEnergyD, the reductions,
                        ' IndicativeCost and Payback.
                        Return A_PrimaryEnergy
                    Case 1
                        Return B_PrimaryEnergy
                    Case 2
                        Return C_PrimaryEnergy
                    Case 3
                        Return D_PrimaryEnergy
                    Case 4
                        Return E_PrimaryEnergy
                    Case 5
                        Return F_PrimaryEnergy
                    Case 6
                        Return G_PrimaryEnergy
                    Case 7
                        Return H_PrimaryEnergy
                    Case 8
                        Return I_PrimaryEnergy
                    Case 9
                        Return J_PrimaryEnergy
                    Case 10
                        Return K_PrimaryEnergy
                    Case 11
                        Return L_PrimaryEnergy
                    Case 12
                        Return M_PrimaryEnergy
                    Case 13
                        Return N_PrimaryEnergy
                    Case 14
                        Return O_PrimaryEnergy
                    Case 15
                        Return P_PrimaryEnergy
                    Case 16
                        Return Q_PrimaryEnergy
                    Case 17
                        Return R_PrimaryEnergy
                    Case 18
                        Return S_PrimaryEnergy
                    Case 19
                        Return T_PrimaryEnergy
                    Case 20
                        Return U_PrimaryEnergy
                    Case 21
                        ' V_ at index 21 is the last option handled. Supporting more options means
                        ' adding a Case to every Select block in this structure, getters and
                        ' setters alike, and extending the shifted mapping in the Previous
                        ' properties.
                        Return V_PrimaryEnergy
                End Select
                ' Reached only for an out-of-range index. A caller cannot tell this 0 apart from
                ' an option whose stored value really is 0, so range checks on SelectedIndex have
                ' to happen before reading.
                Return k
            End Get
            Set(ByVal value As Double)
                ' The setter uses the same index-to-letter mapping as the getter, so a value
                ' written and then read back without changing SelectedIndex lands in and comes
                ' from the same field. Changing SelectedIndex between the two redirects both to
                ' another option.
                Select Case SelectedIndex
                    Case 0
                        ' Because this is a Structure, the write changes only the instance it is
                        ' called on; if the instance was reached through something that returns it
                        ' by value, the change applies to that copy.
                        A_PrimaryEnergy = value
                    Case 1
                        B_PrimaryEnergy = value
                    Case 2
                        C_PrimaryEnergy = value
                    Case 3
                        D_PrimaryEnergy = value
                    Case 4
                        E_PrimaryEnergy = value
                    Case 5
                        F_PrimaryEnergy = value
                    Case 6
                        G_PrimaryEnergy = value
                    Case 7
                        H_PrimaryEnergy = value
                    Case 8
                        I_PrimaryEnergy = value
                    Case 9
                        J_PrimaryEnergy = value
                    Case 10
                        K_PrimaryEnergy = value
                    Case 11
                        L_PrimaryEnergy = value
                    Case 12
                        M_PrimaryEnergy = value
                    Case 13
                        N_PrimaryEnergy = value
                    Case 14
                        O_PrimaryEnergy = value
                    Case 15
                        P_PrimaryEnergy = value
                    Case 16
                        Q_PrimaryEnergy = value
                    Case 17
                        R_PrimaryEnergy = value
                    Case 18
                        S_PrimaryEnergy = value
                    Case 19
                        T_PrimaryEnergy = value
                    Case 20
                        U_PrimaryEnergy = value
                    Case 21
                        ' An index outside 0 to 21 matches no Case, so the value is silently
                        ' discarded and no field changes; no exception signals the lost write.
                        V_PrimaryEnergy = value

                End Select
            End Set
        End Property
        ''' <summary>
        ''' the predicted kWh/m2 for the currently selected option
        ''' </summary>
        Public Property PrimaryEnergyM2() As Double
            Get
                ' Same fallback as PrimaryEnergy: 0 when SelectedIndex is out of range. The
                ' per-area value is read from its own field and is not computed from PrimaryEnergy
                ' here, so the two must be set separately to stay consistent.
                Dim k As Double = 0
                ' For example SelectedIndex = 12 returns M_PrimaryEnergyM2, the same option letter
                ' that PrimaryEnergy returns at index 12.
                Select Case SelectedIndex
                    Case 0
                        Return A_PrimaryEnergyM2
                    Case 1
                        Return B_PrimaryEnergyM2
                    Case 2
                        Return C_PrimaryEnergyM2
                    Case 3
                        Return D_PrimaryEnergyM2
                    Case 4
                        Return E_PrimaryEnergyM2
                    Case 5
                        Return F_PrimaryEnergyM2
                    Case 6
                        Return G_PrimaryEnergyM2
                    Case 7
                        Return H_PrimaryEnergyM2
                    Case 8
                        Return I_PrimaryEnergyM2
                    Case 9
                        Return J_PrimaryEnergyM2
                    Case 10
                        Return K_PrimaryEnergyM2
                    Case 11
                        Return L_PrimaryEnergyM2
                    Case 12
                        Return M_PrimaryEnergyM2
                    Case 13
                        Return N_PrimaryEnergyM2
                    Case 14
                        Return O_PrimaryEnergyM2
                    Case 15
                        Return P_PrimaryEnergyM2
                    Case 16
                        Return Q_PrimaryEnergyM2
                    Case 17
                        Return R_PrimaryEnergyM2
                    Case 18
                        Return S_PrimaryEnergyM2
                    Case 19
                        Return T_PrimaryEnergyM2
                    Case 20
                        Return U_PrimaryEnergyM2
                    Case 21
                        Return V_PrimaryEnergyM2
                End Select
                ' Out-of-range fallback; as with the other getters, this 0 is indistinguishable
                ' from a stored zero.
                Return k
            End Get
            Set(ByVal value As Double)
                ' Writes only the field for the current option; the totals in PrimaryEnergy and
                ' PrimaryEnergyD for that option are left untouched.
                Select Case SelectedIndex
                    Case 0
                        A_PrimaryEnergyM2 = value
                    Case 1
                        B_PrimaryEnergyM2 = value
                    Case 2
                        C_PrimaryEnergyM2 = value
                    Case 3
                        D_PrimaryEnergyM2 = value
                    Case 4
                        E_PrimaryEnergyM2 = value
                    Case 5
                        F_PrimaryEnergyM2 = value
                    Case 6
                        G_PrimaryEnergyM2 = value
                    Case 7
                        H_PrimaryEnergyM2 = value
                    Case 8
                        I_PrimaryEnergyM2 = value
                    Case 9
                        J_PrimaryEnergyM2 = value
                    Case 10
                        K_PrimaryEnergyM2 = value
                    Case 11
                        L_PrimaryEnergyM2 = value
                    Case 12
                        M_PrimaryEnergyM2 = value
                    Case 13
                        N_PrimaryEnergyM2 = value
                    Case 14
                        O_PrimaryEnergyM2 = value
                    Case 15
                        P_PrimaryEnergyM2 = value
                    Case 16
                        Q_PrimaryEnergyM2 = value
                    Case 17
                        R_PrimaryEnergyM2 = value
                    Case 18
                        S_PrimaryEnergyM2 = value
                    Case 19
                        T_PrimaryEnergyM2 = value
                    Case 20
                        U_PrimaryEnergyM2 = value
                    Case 21
                        ' Last valid option; any larger index drops the value without error.
                        V_PrimaryEnergyM2 = value

                End Select
            End Set
        End Property
        ''' <summary>
        ''' the predicted kWh/D for the currently selected option
        ''' </summary>
        Public Property PrimaryEnergyD() As Double
            Get
                ' Default returned when SelectedIndex matches no Case.
                Dim k As Double = 0
                ' Same lettered mapping as the other two energy properties, so at SelectedIndex =
                ' 7 the three getters return H_PrimaryEnergy, H_PrimaryEnergyM2 and
                ' H_PrimaryEnergyD.
                Select Case SelectedIndex
                    Case 0
                        Return A_PrimaryEnergyD
                    Case 1
                        Return B_PrimaryEnergyD
                    Case 2
                        Return C_PrimaryEnergyD
                    Case 3
                        Return D_PrimaryEnergyD
                    Case 4
                        Return E_PrimaryEnergyD
                    Case 5
                        Return F_PrimaryEnergyD
                    Case 6
                        Return G_PrimaryEnergyD
                    Case 7
                        Return H_PrimaryEnergyD
                    Case 8
                        Return I_PrimaryEnergyD
                    Case 9
                        Return J_PrimaryEnergyD
                    Case 10
                        Return K_PrimaryEnergyD
                    Case 11
                        Return L_PrimaryEnergyD
                    Case 12
                        Return M_PrimaryEnergyD
                    Case 13
                        Return N_PrimaryEnergyD
                    Case 14
                        Return O_PrimaryEnergyD
                    Case 15
                        Return P_PrimaryEnergyD
                    Case 16
                        Return Q_PrimaryEnergyD
                    Case 17
                        Return R_PrimaryEnergyD
                    Case 18
                        Return S_PrimaryEnergyD
                    Case 19
                        Return T_PrimaryEnergyD
                    Case 20
                        Return U_PrimaryEnergyD
                    Case 21
                        Return V_PrimaryEnergyD
                End Select
                Return k
            End Get
            Set(ByVal value As Double)
                ' Stores into the field for the current option only; an out-of-range index leaves
                ' every field as it was.
                Select Case SelectedIndex
                    Case 0
                        A_PrimaryEnergyD = value
                    Case 1
                        B_PrimaryEnergyD = value
                    Case 2
                        C_PrimaryEnergyD = value
                    Case 3
                        D_PrimaryEnergyD = value
                    Case 4
                        E_PrimaryEnergyD = value
                    Case 5
                        F_PrimaryEnergyD = value
                    Case 6
                        G_PrimaryEnergyD = value
                    Case 7
                        H_PrimaryEnergyD = value
                    Case 8
                        I_PrimaryEnergyD = value
                    Case 9
                        J_PrimaryEnergyD = value
                    Case 10
                        K_PrimaryEnergyD = value
                    Case 11
                        L_PrimaryEnergyD = value
                    Case 12
                        M_PrimaryEnergyD = value
                    Case 13
                        N_PrimaryEnergyD = value
                    Case 14
                        O_PrimaryEnergyD = value
                    Case 15
                        P_PrimaryEnergyD = value
                    Case 16
                        Q_PrimaryEnergyD = value
                    Case 17
                        R_PrimaryEnergyD = value
                    Case 18
                        S_PrimaryEnergyD = value
                    Case 19
                        T_PrimaryEnergyD = value
                    Case 20
                        U_PrimaryEnergyD = value
                    Case 21
                        V_PrimaryEnergyD = value

                End Select
            End Set
        End Property

        ''' <summary>
        ''' Read-only and shifted by one option: it returns the lettered field one position before
        ''' the one PrimaryEnergy returns at the same index. It has no setter, so the "previous"
        ''' value can only change by setting PrimaryEnergy while SelectedIndex points at the earlier
        ''' option, or by changing Current_PrimaryEnergy.
        ''' </summary>
        Public ReadOnly Property PreviousPrimaryEnergy() As Double
            Get
                ' Fallback 0 for an out-of-range index, matching the other getters.
                Dim k As Double = 0
                ' Worked case: at SelectedIndex = 3, PrimaryEnergy reads D_PrimaryEnergy while
                ' this reads C_PrimaryEnergy, which is the value PrimaryEnergy wrote when
                ' SelectedIndex was 2. Stepping SelectedIndex upward therefore pairs each option
                ' with the one before it.
                Select Case SelectedIndex
                    Case 0
                        ' The first option has no lettered predecessor, so its comparison value
                        ' comes from the Current_ field instead.
                        Return Current_PrimaryEnergy
                    Case 1
                        Return A_PrimaryEnergy
                    Case 2
                        Return B_PrimaryEnergy
                    Case 3
                        Return C_PrimaryEnergy
                    Case 4
                        Return D_PrimaryEnergy
                    Case 5
                        Return E_PrimaryEnergy
                    Case 6
                        Return F_PrimaryEnergy
                    Case 7
                        Return G_PrimaryEnergy
                    Case 8
                        Return H_PrimaryEnergy
                    Case 9
                        Return I_PrimaryEnergy
                    Case 10
                        Return J_PrimaryEnergy
                    Case 11
                        Return K_PrimaryEnergy
                    Case 12
                        Return L_PrimaryEnergy
                    Case 13
                        Return M_PrimaryEnergy
                    Case 14
                        Return N_PrimaryEnergy
                    Case 15
                        Return O_PrimaryEnergy
                    Case 16
                        Return P_PrimaryEnergy
                    Case 17
                        Return Q_PrimaryEnergy
                    Case 18
                        Return R_PrimaryEnergy
                    Case 19
                        Return S_PrimaryEnergy
                    Case 20
                        Return T_PrimaryEnergy
                    Case 21
                        ' At the last index, 21, this returns U_PrimaryEnergy; V_PrimaryEnergy is
                        ' never read by any Previous property.
                        Return U_PrimaryEnergy
                End Select
                ' Out-of-range index yields 0, so a caller subtracting this from PrimaryEnergy at
                ' an invalid index gets 0 - 0.
                Return k
            End Get
        End Property
        ''' <summary>
        ''' Per-area counterpart of PreviousPrimaryEnergy with the same one-option shift: at
        ''' SelectedIndex = 1 it returns A_PrimaryEnergyM2 while PrimaryEnergyM2 returns
        ''' B_PrimaryEnergyM2.
        ''' </summary>
        Public ReadOnly Property PreviousPrimaryEnergyM2() As Double
            Get
                Dim k As Double = 0
                Select Case SelectedIndex
                    Case 0
                        ' Index 0 compares against Current_PrimaryEnergyM2, the only non-lettered
                        ' source in this property.
                        Return Current_PrimaryEnergyM2
                    Case 1
                        Return A_PrimaryEnergyM2
                    Case 2
                        Return B_PrimaryEnergyM2
                    Case 3
                        Return C_PrimaryEnergyM2
                    Case 4
                        Return D_PrimaryEnergyM2
                    Case 5
                        Return E_PrimaryEnergyM2
                    Case 6
                        Return F_PrimaryEnergyM2
                    Case 7
                        Return G_PrimaryEnergyM2
                    Case 8
                        Return H_PrimaryEnergyM2
                    Case 9
                        Return I_PrimaryEnergyM2
                    Case 10
                        Return J_PrimaryEnergyM2
                    Case 11
                        Return K_PrimaryEnergyM2
                    Case 12
                        Return L_PrimaryEnergyM2
                    Case 13
                        Return M_PrimaryEnergyM2
                    Case 14
                        Return N_PrimaryEnergyM2
                    Case 15
                        Return O_PrimaryEnergyM2
                    Case 16
                        Return P_PrimaryEnergyM2
                    Case 17
                        Return Q_PrimaryEnergyM2
                    Case 18
                        Return R_PrimaryEnergyM2
                    Case 19
                        Return S_PrimaryEnergyM2
                    Case 20
                        Return T_PrimaryEnergyM2
                    Case 21
                        ' Index 21 reads U_PrimaryEnergyM2; V_PrimaryEnergyM2 is reachable only
                        ' through PrimaryEnergyM2.
                        Return U_PrimaryEnergyM2
                End Select
                ' Returned only when SelectedIndex is outside 0 to 21.
                Return k
            End Get
        End Property
        ''' <summary>
        ''' Same shifted lookup for the PrimaryEnergyD figures: index n reads the letter for option
        ''' n-1, and index 0 reads Current_PrimaryEnergyD.
        ''' </summary>
        Public ReadOnly Property PreviousPrimaryEnergyD() As Double
            Get
                Dim k As Double = 0
                ' For example SelectedIndex = 10 returns J_PrimaryEnergyD, whereas PrimaryEnergyD
                ' at the same index returns K_PrimaryEnergyD.
                Select Case SelectedIndex
                    Case 0
                        Return Current_PrimaryEnergyD
                    Case 1
                        Return A_PrimaryEnergyD
                    Case 2
                        Return B_PrimaryEnergyD
                    Case 3
                        Return C_PrimaryEnergyD
                    Case 4
                        Return D_PrimaryEnergyD
                    Case 5
                        Return E_PrimaryEnergyD
                    Case 6
                        Return F_PrimaryEnergyD
                    Case 7
                        Return G_PrimaryEnergyD
                    Case 8
                        Return H_PrimaryEnergyD
                    Case 9
                        Return I_PrimaryEnergyD
                    Case 10
                        Return J_PrimaryEnergyD
                    Case 11
                        Return K_PrimaryEnergyD
                    Case 12
                        Return L_PrimaryEnergyD
                    Case 13
                        Return M_PrimaryEnergyD
                    Case 14
                        Return N_PrimaryEnergyD
                    Case 15
                        Return O_PrimaryEnergyD
                    Case 16
                        Return P_PrimaryEnergyD
                    Case 17
                        Return Q_PrimaryEnergyD
                    Case 18
                        Return R_PrimaryEnergyD
                    Case 19
                        Return S_PrimaryEnergyD
                    Case 20
                        Return T_PrimaryEnergyD
                    Case 21
                        Return U_PrimaryEnergyD
                End Select
                ' Fallback 0 for any index without a matching Case.
                Return k
            End Get
        End Property


        '########
        Public Property PEreduction() As Double
            Get
                ' Named p rather than k, but it plays the same role: returned as 0 only when no
                ' Case matches.
                Dim p As Double = 0
                ' The reduction is read from its own stored field rather than computed from
                ' PrimaryEnergy and PreviousPrimaryEnergy, so it holds whatever was last assigned
                ' for that option; there is no read-only "previous" form for reductions.
                Select Case SelectedIndex
                    Case 0
                        Return A_PEreduction
                    Case 1
                        Return B_PEreduction
                    Case 2
                        Return C_PEreduction
                    Case 3
                        Return D_PEreduction
                    Case 4
                        Return E_PEreduction
                    Case 5
                        Return F_PEreduction
                    Case 6
                        Return G_PEreduction
                    Case 7
                        Return H_PEreduction
                    Case 8
                        Return I_PEreduction
                    Case 9
                        Return J_PEreduction
                    Case 10
                        Return K_PEreduction
                    Case 11
                        Return L_PEreduction
                    Case 12
                        Return M_PEreduction
                    Case 13
                        Return N_PEreduction
                    Case 14
                        Return O_PEreduction
                    Case 15
                        Return P_PEreduction
                    Case 16
                        Return Q_PEreduction
                    Case 17
                        Return R_PEreduction
                    Case 18
                        Return S_PEreduction
                    Case 19
                        Return T_PEreduction
                    Case 20
                        Return U_PEreduction
                    Case 21
                        Return V_PEreduction
                End Select
                Return p
            End Get
            Set(ByVal value As Double)
                ' Same mapping as the getter; an out-of-range index leaves every reduction field
                ' unchanged.
                Select Case SelectedIndex
                    Case 0
                        A_PEreduction = value
                    Case 1
                        B_PEreduction = value
                    Case 2
                        C_PEreduction = value
                    Case 3
                        D_PEreduction = value
                    Case 4
                        E_PEreduction = value
                    Case 5
                        F_PEreduction = value
                    Case 6
                        G_PEreduction = value
                    Case 7
                        H_PEreduction = value
                    Case 8
                        I_PEreduction = value
                    Case 9
                        J_PEreduction = value
                    Case 10
                        K_PEreduction = value
                    Case 11
                        L_PEreduction = value
                    Case 12
                        M_PEreduction = value
                    Case 13
                        N_PEreduction = value
                    Case 14
                        O_PEreduction = value
                    Case 15
                        P_PEreduction = value
                    Case 16
                        Q_PEreduction = value
                    Case 17
                        R_PEreduction = value
                    Case 18
                        S_PEreduction = value
                    Case 19
                        T_PEreduction = value
                    Case 20
                        U_PEreduction = value
                    Case 21
                        ' Last option handled; indices above 21 are dropped without error.
                        V_PEreduction = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Per-area reduction for the current option, using the same 0 to A_ through 21 to V_
        ''' mapping as PEreduction.
        ''' </summary>
        Public Property PEreductionM2() As Double
            Get
                ' Returned when SelectedIndex is out of range, as with every getter here.
                Dim k As Double = 0
                ' For example SelectedIndex = 4 returns E_PEreductionM2, the same option that
                ' PEreduction and PrimaryEnergyM2 return at index 4.
                Select Case SelectedIndex
                    Case 0
                        Return A_PEreductionM2
                    Case 1
                        Return B_PEreductionM2
                    Case 2
                        Return C_PEreductionM2
                    Case 3
                        Return D_PEreductionM2
                    Case 4
                        Return E_PEreductionM2
                    Case 5
                        Return F_PEreductionM2
                    Case 6
                        Return G_PEreductionM2
                    Case 7
                        Return H_PEreductionM2
                    Case 8
                        Return I_PEreductionM2
                    Case 9
                        Return J_PEreductionM2
                    Case 10
                        Return K_PEreductionM2
                    Case 11
                        Return L_PEreductionM2
                    Case 12
                        Return M_PEreductionM2
                    Case 13
                        Return N_PEreductionM2
                    Case 14
                        Return O_PEreductionM2
                    Case 15
                        Return P_PEreductionM2
                    Case 16
                        Return Q_PEreductionM2
                    Case 17
                        Return R_PEreductionM2
                    Case 18
                        Return S_PEreductionM2
                    Case 19
                        Return T_PEreductionM2
                    Case 20
                        Return U_PEreductionM2
                    Case 21
                        Return V_PEreductionM2
                End Select
                Return k
            End Get
            Set(ByVal value As Double)
                ' Writes only this option's per-area reduction; PEreduction and PEreductionD for
                ' the same option are separate fields and keep their values.
                Select Case SelectedIndex
                    Case 0
                        A_PEreductionM2 = value
                    Case 1
                        B_PEreductionM2 = value
                    Case 2
                        C_PEreductionM2 = value
                    Case 3
                        D_PEreductionM2 = value
                    Case 4
                        E_PEreductionM2 = value
                    Case 5
                        F_PEreductionM2 = value
                    Case 6
                        G_PEreductionM2 = value
                    Case 7
                        H_PEreductionM2 = value
                    Case 8
                        I_PEreductionM2 = value
                    Case 9
                        J_PEreductionM2 = value
                    Case 10
                        K_PEreductionM2 = value
                    Case 11
                        L_PEreductionM2 = value
                    Case 12
                        M_PEreductionM2 = value
                    Case 13
                        N_PEreductionM2 = value
                    Case 14
                        O_PEreductionM2 = value
                    Case 15
                        P_PEreductionM2 = value
                    Case 16
                        Q_PEreductionM2 = value
                    Case 17
                        R_PEreductionM2 = value
                    Case 18
                        S_PEreductionM2 = value
                    Case 19
                        T_PEreductionM2 = value
                    Case 20
                        U_PEreductionM2 = value
                    Case 21
                        V_PEreductionM2 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Reduction counterpart of PrimaryEnergyD, dispatched on SelectedIndex exactly like the
        ''' other reduction properties.
        ''' </summary>
        Public Property PEreductionD() As Double
            Get
                ' Default for an index that matches no Case.
                Dim k As Double = 0
                Select Case SelectedIndex
                    Case 0
                        Return A_PEreductionD
                    Case 1
                        Return B_PEreductionD
                    Case 2
                        Return C_PEreductionD
                    Case 3
                        Return D_PEreductionD
                    Case 4
                        Return E_PEreductionD
                    Case 5
                        Return F_PEreductionD
                    Case 6
                        Return G_PEreductionD
                    Case 7
                        Return H_PEreductionD
                    Case 8
                        Return I_PEreductionD
                    Case 9
                        Return J_PEreductionD
                    Case 10
                        Return K_PEreductionD
                    Case 11
                        Return L_PEreductionD
                    Case 12
                        Return M_PEreductionD
                    Case 13
                        Return N_PEreductionD
                    Case 14
                        Return O_PEreductionD
                    Case 15
                        Return P_PEreductionD
                    Case 16
                        Return Q_PEreductionD
                    Case 17
                        Return R_PEreductionD
                    Case 18
                        Return S_PEreductionD
                    Case 19
                        Return T_PEreductionD
                    Case 20
                        Return U_PEreductionD
                    Case 21
                        Return V_PEreductionD
                End Select
                Return k
            End Get
            Set(ByVal value As Double)
                ' Invalid indices fall through without storing anything.
                Select Case SelectedIndex
                    Case 0
                        A_PEreductionD = value
                    Case 1
                        B_PEreductionD = value
                    Case 2
                        C_PEreductionD = value
                    Case 3
                        D_PEreductionD = value
                    Case 4
                        E_PEreductionD = value
                    Case 5
                        F_PEreductionD = value
                    Case 6
                        G_PEreductionD = value
                    Case 7
                        H_PEreductionD = value
                    Case 8
                        I_PEreductionD = value
                    Case 9
                        J_PEreductionD = value
                    Case 10
                        K_PEreductionD = value
                    Case 11
                        L_PEreductionD = value
                    Case 12
                        M_PEreductionD = value
                    Case 13
                        N_PEreductionD = value
                    Case 14
                        O_PEreductionD = value
                    Case 15
                        P_PEreductionD = value
                    Case 16
                        Q_PEreductionD = value
                    Case 17
                        R_PEreductionD = value
                    Case 18
                        S_PEreductionD = value
                    Case 19
                        T_PEreductionD = value
                    Case 20
                        U_PEreductionD = value
                    Case 21
                        V_PEreductionD = value
                End Select
            End Set
        End Property


        'indicative cost
        '############
        Public Property IndicativeCost() As Double
            Get
                ' Out-of-range fallback, so an invalid index reads as zero cost rather than
                ' raising an error.
                Dim k As Double = 0
                ' Cost is kept per option alongside the energy figures; at SelectedIndex = 2 this
                ' returns C_IndicativeCost, paired with C_PrimaryEnergy.
                Select Case SelectedIndex
                    Case 0
                        Return A_IndicativeCost
                    Case 1
                        Return B_IndicativeCost
                    Case 2
                        Return C_IndicativeCost
                    Case 3
                        Return D_IndicativeCost
                    Case 4
                        Return E_IndicativeCost
                    Case 5
                        Return F_IndicativeCost
                    Case 6
                        Return G_IndicativeCost
                    Case 7
                        Return H_IndicativeCost
                    Case 8
                        Return I_IndicativeCost
                    Case 9
                        Return J_IndicativeCost
                    Case 10
                        Return K_IndicativeCost
                    Case 11
                        Return L_IndicativeCost
                    Case 12
                        Return M_IndicativeCost
                    Case 13
                        Return N_IndicativeCost
                    Case 14
                        Return O_IndicativeCost
                    Case 15
                        Return P_IndicativeCost
                    Case 16
                        Return Q_IndicativeCost
                    Case 17
                        Return R_IndicativeCost
                    Case 18
                        Return S_IndicativeCost
                    Case 19
                        Return T_IndicativeCost
                    Case 20
                        Return U_IndicativeCost
                    Case 21
                        Return V_IndicativeCost
                End Select
                Return k
            End Get
            Set(ByVal value As Double)
                ' Stores the cost for the current option only; no other field is recalculated when
                ' it changes.
                Select Case SelectedIndex
                    Case 0
                        A_IndicativeCost = value
                    Case 1
                        B_IndicativeCost = value
                    Case 2
                        C_IndicativeCost = value
                    Case 3
                        D_IndicativeCost = value
                    Case 4
                        E_IndicativeCost = value
                    Case 5
                        F_IndicativeCost = value
                    Case 6
                        G_IndicativeCost = value
                    Case 7
                        H_IndicativeCost = value
                    Case 8
                        I_IndicativeCost = value
                    Case 9
                        J_IndicativeCost = value
                    Case 10
                        K_IndicativeCost = value
                    Case 11
                        L_IndicativeCost = value
                    Case 12
                        M_IndicativeCost = value
                    Case 13
                        N_IndicativeCost = value
                    Case 14
                        O_IndicativeCost = value
                    Case 15
                        P_IndicativeCost = value
                    Case 16
                        Q_IndicativeCost = value
                    Case 17
                        R_IndicativeCost = value
                    Case 18
                        S_IndicativeCost = value
                    Case 19
                        T_IndicativeCost = value
                    Case 20
                        U_IndicativeCost = value
                    Case 21
                        ' Last valid option; higher indices discard the value.
                        V_IndicativeCost = value
                End Select
            End Set
        End Property

        'Payback
        Public Property Payback() As Double
            Get
                ' Returned when SelectedIndex is outside 0 to 21.
                Dim k As Double = 0
                ' Payback is read from its own per-option field and not derived here from
                ' IndicativeCost or any reduction, so it must be assigned separately for it to
                ' match them.
                Select Case SelectedIndex
                    Case 0
                        Return A_Payback
                    Case 1
                        Return B_Payback
                    Case 2
                        Return C_Payback
                    Case 3
                        Return D_Payback
                    Case 4
                        Return E_Payback
                    Case 5
                        Return F_Payback
                    Case 6
                        Return G_Payback
                    Case 7
                        Return H_Payback
                    Case 8
                        Return I_Payback
                    Case 9
                        Return J_Payback
                    Case 10
                        Return K_Payback
                    Case 11
                        Return L_Payback
                    Case 12
                        Return M_Payback
                    Case 13
                        Return N_Payback
                    Case 14
                        Return O_Payback
                    Case 15
                        Return P_Payback
                    Case 16
                        Return Q_Payback
                    Case 17
                        Return R_Payback
                    Case 18
                        Return S_Payback
                    Case 19
                        Return T_Payback
                    Case 20
                        Return U_Payback
                    Case 21
                        Return V_Payback
                End Select
                Return k
            End Get
            Set(ByVal value As Double)
                ' Same index-to-letter mapping as the getter, so a value written at index 15 is
                ' read back from P_Payback.
                Select Case SelectedIndex
                    Case 0
                        A_Payback = value
                    Case 1
                        B_Payback = value
                    Case 2
                        C_Payback = value
                    Case 3
                        D_Payback = value
                    Case 4
                        E_Payback = value
                    Case 5
                        F_Payback = value
                    Case 6
                        G_Payback = value
                    Case 7
                        H_Payback = value
                    Case 8
                        I_Payback = value
                    Case 9
                        J_Payback = value
                    Case 10
                        K_Payback = value
                    Case 11
                        L_Payback = value
                    Case 12
                        M_Payback = value
                    Case 13
                        N_Payback = value
                    Case 14
                        O_Payback = value
                    Case 15
                        P_Payback = value
                    Case 16
                        Q_Payback = value
                    Case 17
                        R_Payback = value
                    Case 18
                        S_Payback = value
                    Case 19
                        T_Payback = value
                    Case 20
                        U_Payback = value
                    Case 21
                        ' Index 21 is the final option; larger or negative indices leave all
                        ' Payback fields unchanged.
                        V_Payback = value
                End Select
            End Set
        End Property


#End Region


    End Structure


End Class
