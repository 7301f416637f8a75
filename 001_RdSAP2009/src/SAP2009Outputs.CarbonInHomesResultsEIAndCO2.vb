Option Compare Text

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    Partial Structure sCarbonInHomes_Results

        ''' <summary>
        ''' Every property in this structure reads or writes the slot chosen by SelectedIndex, so
        ''' SelectedIndex must be set before any of them is used. Because sCarbonInHomes_Results is
        ''' a Structure, a copy carries its own SelectedIndex and its own slots. A value set on one
        ''' copy does not appear in a copy taken earlier.
        ''' </summary>
        Public Property SAPchange() As Double
            Get
                ' Starting at 0 means an index outside 0 to 21 yields 0 rather than an error. A
                ' caller therefore cannot tell an unselected step from a step whose change really
                ' is zero.
                Dim val As Double = 0
                ' The 22 cases map index 0 to the A_ slot and so on up to index 21 and the V_
                ' slot, one slot per improvement step. The getter and setter of every property
                ' here use this same letter order. Adding a step means adding a matching case to
                ' each of them, or it will read 0 and drop writes.
                Select Case Me.SelectedIndex
                    ' Each Case compares SelectedIndex with one constant, top to bottom, and only
                    ' the first match runs, so a read touches exactly one slot. Reading never
                    ' changes SelectedIndex. A loop over the steps therefore has to set
                    ' SelectedIndex itself on each pass before reading, or it will read the same
                    ' slot every time.
                    Case 0
                        val = Me.A_SAPchange
                    Case 1
                        val = Me.B_SAPchange
                    Case 2
                        val = Me.C_SAPchange
                    Case 3
                        val = Me.D_SAPchange
                    Case 4
                        val = Me.E_SAPchange
                    Case 5
                        val = Me.F_SAPchange
                    Case 6
                        val = Me.G_SAPchange
                    Case 7
                        val = Me.H_SAPchange
                    Case 8
                        val = Me.I_SAPchange
                    Case 9
                        val = Me.J_SAPchange
                    Case 10
                        ' The slot letter is the index plus one in the alphabet. For example,
                        ' SelectedIndex 10 lands here and reads K_SAPchange, the eleventh letter,
                        ' while 9 reads J_SAPchange and 11 reads L_SAPchange.
                        val = Me.K_SAPchange
                    Case 11
                        val = Me.L_SAPchange
                    Case 12
                        val = Me.M_SAPchange
                    Case 13
                        val = Me.N_SAPchange
                    Case 14
                        val = Me.O_SAPchange
                    Case 15
                        val = Me.P_SAPchange
                    Case 16
                        val = Me.Q_SAPchange
                    Case 17
                        val = Me.R_SAPchange
                    Case 18
                        val = Me.S_SAPchange
                    Case 19
                        val = Me.T_SAPchange
                    Case 20
                        val = Me.U_SAPchange
                    Case 21
                        ' Index 21 is the last step this property can reach. At SelectedIndex 22
                        ' no Case matches and the getter returns its starting 0, not V_SAPchange.
                        val = Me.V_SAPchange
                End Select
                ' Assigning to the property name sets the value the getter returns.
                SAPchange = val
            End Get
            Set(ByVal value As Double)
                ' With an index outside 0 to 21 no case matches, so the value is discarded
                ' silently and no exception is raised.
                Select Case Me.SelectedIndex
                    ' A write changes exactly one slot and leaves the other 21 as they were.
                    ' Writing twice with the same SelectedIndex keeps only the second value.
                    Case 0
                        Me.A_SAPchange = value
                    Case 1
                        Me.B_SAPchange = value
                    Case 2
                        Me.C_SAPchange = value
                    Case 3
                        Me.D_SAPchange = value
                    Case 4
                        Me.E_SAPchange = value
                    Case 5
                        Me.F_SAPchange = value
                    Case 6
                        Me.G_SAPchange = value
                    Case 7
                        Me.H_SAPchange = value
                    Case 8
                        Me.I_SAPchange = value
                    Case 9
                        Me.J_SAPchange = value
                    Case 10
                        ' Writing with SelectedIndex 10 stores into K_SAPchange. A read with
                        ' SelectedIndex still 10 returns that value, and reads at 9 or 11 still
                        ' see J_SAPchange and L_SAPchange unchanged.
                        Me.K_SAPchange = value
                    Case 11
                        Me.L_SAPchange = value
                    Case 12
                        Me.M_SAPchange = value
                    Case 13
                        Me.N_SAPchange = value
                    Case 14
                        Me.O_SAPchange = value
                    Case 15
                        Me.P_SAPchange = value
                    Case 16
                        Me.Q_SAPchange = value
                    Case 17
                        Me.R_SAPchange = value
                    Case 18
                        Me.S_SAPchange = value
                    Case 19
                        Me.T_SAPchange = value
                    Case 20
                        Me.U_SAPchange = value
                    Case 21
                        ' The write at index 21 goes to V_SAPchange, the last slot this setter
                        ' reaches.
                        Me.V_SAPchange = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' The value of the selected step. Its getter and setter share the letter order used by
        ''' PreviousEIvalue, shifted by one there.
        ''' </summary>
        Public Property EIvalue() As Double
            Get
                ' Neither this getter nor PreviousEIvalue has a case above 21, so at SelectedIndex
                ' 22 both return 0. Their difference is then 0, the same as for a step that truly
                ' did not move the value.
                Dim val As Double = 0
                ' Index 0 reads A_EIvalue, which is also what PreviousEIvalue returns when
                ' SelectedIndex is 1.
                Select Case Me.SelectedIndex
                    Case 0
                        ' At SelectedIndex 0 the pair EIvalue and PreviousEIvalue is A_EIvalue
                        ' against Current_EIvalue. That makes index 0 the only position where the
                        ' comparison reaches outside the lettered slots.
                        val = Me.A_EIvalue
                    Case 1
                        val = Me.B_EIvalue
                    Case 2
                        val = Me.C_EIvalue
                    Case 3
                        val = Me.D_EIvalue
                    Case 4
                        val = Me.E_EIvalue
                    Case 5
                        val = Me.F_EIvalue
                    Case 6
                        val = Me.G_EIvalue
                    Case 7
                        val = Me.H_EIvalue
                    Case 8
                        val = Me.I_EIvalue
                    Case 9
                        val = Me.J_EIvalue
                    Case 10
                        val = Me.K_EIvalue
                    ' With SelectedIndex 11 this reads L_EIvalue, and PreviousEIvalue at the same
                    ' index reads K_EIvalue, one letter back.
                    Case 11
                        val = Me.L_EIvalue
                    Case 12
                        val = Me.M_EIvalue
                    Case 13
                        val = Me.N_EIvalue
                    Case 14
                        val = Me.O_EIvalue
                    Case 15
                        val = Me.P_EIvalue
                    Case 16
                        val = Me.Q_EIvalue
                    Case 17
                        val = Me.R_EIvalue
                    Case 18
                        val = Me.S_EIvalue
                    Case 19
                        val = Me.T_EIvalue
                    Case 20
                        val = Me.U_EIvalue
                    Case 21
                        ' At SelectedIndex 21 this reads V_EIvalue and PreviousEIvalue reads
                        ' U_EIvalue. The last comparison available for any index is therefore U
                        ' against V.
                        val = Me.V_EIvalue
                End Select
                ' The value returned is whatever the selected slot holds now. Nothing is cached,
                ' so a write through the setter is seen by the next read at the same index.
                EIvalue = val
            End Get
            Set(ByVal value As Double)
                ' A write here is what PreviousEIvalue sees at the next index. For example,
                ' setting this with SelectedIndex 2 changes C_EIvalue, which PreviousEIvalue reads
                ' at SelectedIndex 3.
                Select Case Me.SelectedIndex
                    ' No index writes Current_EIvalue, the base that PreviousEIvalue returns at
                    ' index 0. Through this property, every write lands in one of the lettered
                    ' step slots A to V.
                    Case 0
                        Me.A_EIvalue = value
                    Case 1
                        Me.B_EIvalue = value
                    Case 2
                        Me.C_EIvalue = value
                    Case 3
                        Me.D_EIvalue = value
                    Case 4
                        Me.E_EIvalue = value
                    Case 5
                        Me.F_EIvalue = value
                    Case 6
                        Me.G_EIvalue = value
                    Case 7
                        Me.H_EIvalue = value
                    Case 8
                        Me.I_EIvalue = value
                    Case 9
                        Me.J_EIvalue = value
                    Case 10
                        Me.K_EIvalue = value
                    ' A write with SelectedIndex 11 goes to L_EIvalue. It changes what
                    ' PreviousEIvalue returns once SelectedIndex is 12.
                    Case 11
                        Me.L_EIvalue = value
                    Case 12
                        Me.M_EIvalue = value
                    Case 13
                        Me.N_EIvalue = value
                    Case 14
                        Me.O_EIvalue = value
                    Case 15
                        Me.P_EIvalue = value
                    Case 16
                        Me.Q_EIvalue = value
                    Case 17
                        Me.R_EIvalue = value
                    Case 18
                        Me.S_EIvalue = value
                    Case 19
                        Me.T_EIvalue = value
                    Case 20
                        Me.U_EIvalue = value
                    Case 21
                        ' The V_EIvalue slot written at index 21 feeds no PreviousEIvalue result,
                        ' since no case there maps to V. It is only read back through EIvalue at
                        ' index 21.
                        Me.V_EIvalue = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Read-only, and deliberately one step behind EIvalue, so that a step can be compared with
        ''' the step before it. Index 0 has no earlier step slot, so it reads Current_EIvalue. Any
        ''' later index n reads the slot whose letter is one before the letter EIvalue uses. For
        ''' example, SelectedIndex 5 makes EIvalue read F_EIvalue and PreviousEIvalue read
        ''' E_EIvalue.
        ''' </summary>
        Public ReadOnly Property PreviousEIvalue() As Double
            Get
                ' There is no setter, so the value this returns can only change through EIvalue
                ' written at the index one below, or through Current_EIvalue for index 0. For
                ' example, to change what it returns at SelectedIndex 4, write EIvalue with
                ' SelectedIndex 3, which goes to D_EIvalue.
                Dim val As Double = 0
                ' This mapping must stay exactly one letter behind the one in EIvalue. If a case
                ' here is moved or a new step letter is added only to EIvalue, the step would be
                ' compared with the wrong predecessor. V_EIvalue is never read here, because index
                ' 21 is the highest case.
                Select Case Me.SelectedIndex
                    Case 0
                        ' Current_EIvalue is the only slot anywhere in this structure's properties
                        ' that lies outside the A to V letter sequence. Only this case reads it.
                        val = Me.Current_EIvalue
                    Case 1
                        val = Me.A_EIvalue
                    Case 2
                        val = Me.B_EIvalue
                    Case 3
                        val = Me.C_EIvalue
                    Case 4
                        val = Me.D_EIvalue
                    Case 5
                        val = Me.E_EIvalue
                    Case 6
                        val = Me.F_EIvalue
                    Case 7
                        val = Me.G_EIvalue
                    Case 8
                        val = Me.H_EIvalue
                    Case 9
                        val = Me.I_EIvalue
                    Case 10
                        val = Me.J_EIvalue
                    ' SelectedIndex 10 reads J_EIvalue here while EIvalue reads K_EIvalue. In each
                    ' case the letter matches the one EIvalue uses for the index one lower.
                    Case 11
                        val = Me.K_EIvalue
                    Case 12
                        val = Me.L_EIvalue
                    Case 13
                        val = Me.M_EIvalue
                    Case 14
                        val = Me.N_EIvalue
                    Case 15
                        val = Me.O_EIvalue
                    Case 16
                        val = Me.P_EIvalue
                    Case 17
                        val = Me.Q_EIvalue
                    Case 18
                        val = Me.R_EIvalue
                    Case 19
                        val = Me.S_EIvalue
                    Case 20
                        val = Me.T_EIvalue
                    Case 21
                        ' U_EIvalue is the deepest slot reached, at index 21. It is also what
                        ' EIvalue itself returns at index 20.
                        val = Me.U_EIvalue
                End Select
                ' An index outside 0 to 21 falls through every case and returns 0. That cannot be
                ' told apart from a genuine zero value.
                PreviousEIvalue = val
            End Get
        End Property
        ''' <summary>
        ''' The rating of the selected step is held as an Integer, while EIvalue is a Double. The
        ''' two are stored separately and are not kept in step by this property.
        ''' </summary>
        Public Property EIrating() As Integer
            Get
                ' The starting value is the Integer 0. So an index outside 0 to 21 gives the
                ' rating 0, which cannot be told apart from a stored rating of 0.
                Dim val As Integer = 0
                ' This uses the same index-to-letter mapping as EIvalue, so the rating and value
                ' read for one SelectedIndex belong to the same step.
                Select Case Me.SelectedIndex
                    Case 0
                        ' Index 0 reads A_EIrating, matching A_EIvalue from EIvalue and A_EIband
                        ' from EIband. All three describe the first step only if each was written
                        ' with SelectedIndex 0.
                        val = Me.A_EIrating
                    Case 1
                        val = Me.B_EIrating
                    Case 2
                        val = Me.C_EIrating
                    Case 3
                        val = Me.D_EIrating
                    Case 4
                        val = Me.E_EIrating
                    Case 5
                        val = Me.F_EIrating
                    Case 6
                        val = Me.G_EIrating
                    Case 7
                        val = Me.H_EIrating
                    Case 8
                        val = Me.I_EIrating
                    Case 9
                        val = Me.J_EIrating
                    Case 10
                        val = Me.K_EIrating
                    Case 11
                        val = Me.L_EIrating
                    Case 12
                        val = Me.M_EIrating
                    Case 13
                        val = Me.N_EIrating
                    Case 14
                        val = Me.O_EIrating
                    Case 15
                        val = Me.P_EIrating
                    Case 16
                        val = Me.Q_EIrating
                    Case 17
                        val = Me.R_EIrating
                    Case 18
                        val = Me.S_EIrating
                    Case 19
                        val = Me.T_EIrating
                    Case 20
                        val = Me.U_EIrating
                    Case 21
                        ' At SelectedIndex 21 this reads V_EIrating, the last rating slot. Index
                        ' 22 or higher returns 0.
                        val = Me.V_EIrating
                End Select
                ' The getter returns the slot value as it stands. It does not look at EIvalue, so
                ' a changed EIvalue leaves the rating unchanged until the rating is written as
                ' well.
                EIrating = val
            End Get
            Set(ByVal value As Integer)
                ' A write with an index outside 0 to 21 is dropped, so the rating of every step
                ' stays unchanged.
                Select Case Me.SelectedIndex
                    Case 0
                        ' The value is already an Integer by the time the setter runs. Where a
                        ' caller passes a Double, the language converts it first, rounding halves
                        ' to the even neighbour. For example, 68.5 becomes 68 and 69.5 becomes 70,
                        ' and a value outside the Integer range fails during that conversion
                        ' rather than here.
                        Me.A_EIrating = value
                    Case 1
                        Me.B_EIrating = value
                    Case 2
                        Me.C_EIrating = value
                    Case 3
                        Me.D_EIrating = value
                    Case 4
                        Me.E_EIrating = value
                    Case 5
                        Me.F_EIrating = value
                    Case 6
                        Me.G_EIrating = value
                    Case 7
                        Me.H_EIrating = value
                    Case 8
                        Me.I_EIrating = value
                    Case 9
                        Me.J_EIrating = value
                    Case 10
                        Me.K_EIrating = value
                    ' A write with SelectedIndex 11 lands in L_EIrating, the same letter EIvalue
                    ' and EIband use for that index.
                    Case 11
                        Me.L_EIrating = value
                    Case 12
                        Me.M_EIrating = value
                    Case 13
                        Me.N_EIrating = value
                    Case 14
                        Me.O_EIrating = value
                    Case 15
                        Me.P_EIrating = value
                    Case 16
                        Me.Q_EIrating = value
                    Case 17
                        Me.R_EIrating = value
                    Case 18
                        Me.S_EIrating = value
                    Case 19
                        Me.T_EIrating = value
                    Case 20
                        Me.U_EIrating = value
                    Case 21
                        ' The write at index 21 goes to V_EIrating. No other property in this
                        ' structure reads that slot.
                        Me.V_EIrating = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' The band of the selected step is held as a String, separate from EIrating. Setting one
        ''' does not update the other, so both must be set for a step to report a consistent band
        ''' and rating.
        ''' </summary>
        Public Property EIband() As String
            Get
                ' This starts as Nothing, not an empty string, so an index outside 0 to 21 returns
                ' Nothing. The same happens when the selected slot was never set. Callers that
                ' format or compare the band need to allow for Nothing.
                Dim val As String = Nothing
                ' The Option Compare Text setting affects only string comparisons written in this
                ' file, and the band getter and setter make none. The band therefore comes back
                ' with exactly the letter case it was stored with, so "c" and "C" stay different
                ' values here.
                Select Case Me.SelectedIndex
                    Case 0
                        ' Index 0 reads A_EIband. Reading a band together with a rating for the
                        ' same step means leaving SelectedIndex unchanged between the two reads.
                        val = Me.A_EIband
                    Case 1
                        val = Me.B_EIband
                    Case 2
                        val = Me.C_EIband
                    Case 3
                        val = Me.D_EIband
                    Case 4
                        val = Me.E_EIband
                    Case 5
                        val = Me.F_EIband
                    Case 6
                        val = Me.G_EIband
                    Case 7
                        val = Me.H_EIband
                    Case 8
                        val = Me.I_EIband
                    Case 9
                        val = Me.J_EIband
                    Case 10
                        val = Me.K_EIband
                    Case 11
                        val = Me.L_EIband
                    Case 12
                        val = Me.M_EIband
                    Case 13
                        val = Me.N_EIband
                    Case 14
                        val = Me.O_EIband
                    Case 15
                        val = Me.P_EIband
                    Case 16
                        val = Me.Q_EIband
                    Case 17
                        val = Me.R_EIband
                    Case 18
                        val = Me.S_EIband
                    Case 19
                        val = Me.T_EIband
                    Case 20
                        val = Me.U_EIband
                    Case 21
                        ' At SelectedIndex 21 this reads V_EIband. For 22 or higher the getter
                        ' keeps its starting Nothing.
                        val = Me.V_EIband
                End Select
                ' Strings cannot be changed in place. A caller holding the returned band cannot
                ' alter the stored slot through it, so the only way to change a step's band is to
                ' assign through the setter.
                EIband = val
            End Get
            Set(ByVal value As String)
                ' The setter stores the value as given, with no check. Passing Nothing makes the
                ' getter return Nothing for that step, and passing an empty string stores the
                ' empty string, so the two can differ for callers that test for Nothing.
                Select Case Me.SelectedIndex
                    Case 0
                        Me.A_EIband = value
                    Case 1
                        Me.B_EIband = value
                    Case 2
                        Me.C_EIband = value
                    Case 3
                        Me.D_EIband = value
                    Case 4
                        Me.E_EIband = value
                    Case 5
                        Me.F_EIband = value
                    Case 6
                        Me.G_EIband = value
                    Case 7
                        Me.H_EIband = value
                    Case 8
                        Me.I_EIband = value
                    Case 9
                        Me.J_EIband = value
                    Case 10
                        Me.K_EIband = value
                    ' A write with SelectedIndex 10 goes to K_EIband, the slot that EIrating and
                    ' EIvalue address as K at the same index.
                    Case 11
                        Me.L_EIband = value
                    Case 12
                        Me.M_EIband = value
                    Case 13
                        Me.N_EIband = value
                    Case 14
                        Me.O_EIband = value
                    Case 15
                        Me.P_EIband = value
                    Case 16
                        Me.Q_EIband = value
                    Case 17
                        Me.R_EIband = value
                    Case 18
                        Me.S_EIband = value
                    Case 19
                        Me.T_EIband = value
                    Case 20
                        Me.U_EIband = value
                    Case 21
                        ' The write at index 21 goes to V_EIband, the last band slot.
                        Me.V_EIband = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' The stored change for the selected step. The setter stores whatever it is given, and the
        ''' getter does not derive it from EIvalue and PreviousEIvalue.
        ''' </summary>
        Public Property EIchange() As Double
            Get
                ' An index outside 0 to 21 returns 0, which reads as no change.
                Dim val As Double = 0
                ' The getter never subtracts anything. Suppose SelectedIndex is 3, EIvalue returns
                ' 60 and PreviousEIvalue returns 55. EIchange still returns whatever was last
                ' stored in D_EIchange, not 5.
                Select Case Me.SelectedIndex
                    Case 0
                        val = Me.A_EIchange
                    Case 1
                        val = Me.B_EIchange
                    Case 2
                        val = Me.C_EIchange
                    Case 3
                        val = Me.D_EIchange
                    Case 4
                        val = Me.E_EIchange
                    Case 5
                        val = Me.F_EIchange
                    Case 6
                        val = Me.G_EIchange
                    Case 7
                        val = Me.H_EIchange
                    Case 8
                        val = Me.I_EIchange
                    Case 9
                        val = Me.J_EIchange
                    Case 10
                        val = Me.K_EIchange
                    ' With SelectedIndex 10 this reads K_EIchange, the change stored for the step
                    ' whose value EIvalue reads from K_EIvalue.
                    Case 11
                        val = Me.L_EIchange
                    Case 12
                        val = Me.M_EIchange
                    Case 13
                        val = Me.N_EIchange
                    Case 14
                        val = Me.O_EIchange
                    Case 15
                        val = Me.P_EIchange
                    Case 16
                        val = Me.Q_EIchange
                    Case 17
                        val = Me.R_EIchange
                    Case 18
                        val = Me.S_EIchange
                    Case 19
                        val = Me.T_EIchange
                    Case 20
                        val = Me.U_EIchange
                    Case 21
                        val = Me.V_EIchange
                End Select
                ' The result is the stored slot alone. It is not checked against EIvalue minus
                ' PreviousEIvalue, so a stale stored change is returned as it is.
                EIchange = val
            End Get
            Set(ByVal value As Double)
                ' A write with an index outside 0 to 21 is dropped without error.
                Select Case Me.SelectedIndex
                    ' Writing here does not touch A_EIvalue or Current_EIvalue. The stored change
                    ' and the two values it might describe can disagree unless each is written.
                    Case 0
                        Me.A_EIchange = value
                    Case 1
                        Me.B_EIchange = value
                    Case 2
                        Me.C_EIchange = value
                    Case 3
                        Me.D_EIchange = value
                    Case 4
                        Me.E_EIchange = value
                    Case 5
                        Me.F_EIchange = value
                    Case 6
                        Me.G_EIchange = value
                    Case 7
                        Me.H_EIchange = value
                    Case 8
                        Me.I_EIchange = value
                    Case 9
                        Me.J_EIchange = value
                    Case 10
                        Me.K_EIchange = value
                    Case 11
                        Me.L_EIchange = value
                    Case 12
                        Me.M_EIchange = value
                    Case 13
                        Me.N_EIchange = value
                    Case 14
                        Me.O_EIchange = value
                    Case 15
                        Me.P_EIchange = value
                    Case 16
                        Me.Q_EIchange = value
                    Case 17
                        Me.R_EIchange = value
                    Case 18
                        Me.S_EIchange = value
                    Case 19
                        Me.T_EIchange = value
                    Case 20
                        Me.U_EIchange = value
                    Case 21
                        ' The write at index 21 goes to V_EIchange.
                        Me.V_EIchange = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' The emissions figure for the selected step. CO2emissionsM2 and CO2emissionsD are
        ''' separate slots and are not recalculated when this one is set.
        ''' </summary>
        Public Property CO2emissions() As Double
            Get
                ' An index outside 0 to 21 returns 0, which looks like zero emissions.
                Dim val As Double = 0
                ' No property in this structure gives the previous step's emissions the way
                ' PreviousEIvalue does for the value. Comparing step n with step n-1 means reading
                ' CO2emissions twice, with SelectedIndex set to n-1 and then to n.
                Select Case Me.SelectedIndex
                    Case 0
                        val = Me.A_CO2emissions
                    Case 1
                        val = Me.B_CO2emissions
                    Case 2
                        val = Me.C_CO2emissions
                    Case 3
                        val = Me.D_CO2emissions
                    Case 4
                        val = Me.E_CO2emissions
                    Case 5
                        val = Me.F_CO2emissions
                    Case 6
                        val = Me.G_CO2emissions
                    Case 7
                        val = Me.H_CO2emissions
                    Case 8
                        val = Me.I_CO2emissions
                    Case 9
                        val = Me.J_CO2emissions
                    Case 10
                        val = Me.K_CO2emissions
                    ' SelectedIndex 11 reads L_CO2emissions. For example, a comparison of steps 10
                    ' and 11 reads K_CO2emissions first and then this slot.
                    Case 11
                        val = Me.L_CO2emissions
                    Case 12
                        val = Me.M_CO2emissions
                    Case 13
                        val = Me.N_CO2emissions
                    Case 14
                        val = Me.O_CO2emissions
                    Case 15
                        val = Me.P_CO2emissions
                    Case 16
                        val = Me.Q_CO2emissions
                    Case 17
                        val = Me.R_CO2emissions
                    Case 18
                        val = Me.S_CO2emissions
                    Case 19
                        val = Me.T_CO2emissions
                    Case 20
                        val = Me.U_CO2emissions
                    Case 21
                        val = Me.V_CO2emissions
                End Select
                ' The value is returned as stored. The M2 and D figures for the same step are not
                ' consulted, so each must be read through its own property.
                CO2emissions = val
            End Get
            Set(ByVal value As Double)
                ' A write with an index outside 0 to 21 is dropped without error.
                Select Case Me.SelectedIndex
                    ' To fill in every emissions figure for one step, set SelectedIndex once and
                    ' then write CO2emissions, CO2emissionsM2 and CO2emissionsD. Changing
                    ' SelectedIndex between those writes spreads one step's figures across
                    ' different slots.
                    Case 0
                        Me.A_CO2emissions = value
                    Case 1
                        Me.B_CO2emissions = value
                    Case 2
                        Me.C_CO2emissions = value
                    Case 3
                        Me.D_CO2emissions = value
                    Case 4
                        Me.E_CO2emissions = value
                    Case 5
                        Me.F_CO2emissions = value
                    Case 6
                        Me.G_CO2emissions = value
                    Case 7
                        Me.H_CO2emissions = value
                    Case 8
                        Me.I_CO2emissions = value
                    Case 9
                        Me.J_CO2emissions = value
                    Case 10
                        Me.K_CO2emissions = value
                    Case 11
                        Me.L_CO2emissions = value
                    Case 12
                        Me.M_CO2emissions = value
                    Case 13
                        Me.N_CO2emissions = value
                    Case 14
                        Me.O_CO2emissions = value
                    Case 15
                        Me.P_CO2emissions = value
                    Case 16
                        Me.Q_CO2emissions = value
                    Case 17
                        Me.R_CO2emissions = value
                    Case 18
                        Me.S_CO2emissions = value
                    Case 19
                        Me.T_CO2emissions = value
                    Case 20
                        Me.U_CO2emissions = value
                    Case 21
                        ' The write at index 21 goes to V_CO2emissions, the last emissions slot.
                        Me.V_CO2emissions = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Held in its own slot per step. Setting CO2emissions does not change it, so both must be
        ''' written for the same SelectedIndex.
        ''' </summary>
        Public Property CO2emissionsM2() As Double
            Get
                ' An index outside 0 to 21 returns 0.
                Dim val As Double = 0
                ' Apart from the M2 suffix on every slot, this getter follows the same letter
                ' order as CO2emissions. A figure stored through one property is never returned by
                ' the other.
                Select Case Me.SelectedIndex
                    Case 0
                        val = Me.A_CO2emissionsM2
                    Case 1
                        val = Me.B_CO2emissionsM2
                    Case 2
                        val = Me.C_CO2emissionsM2
                    Case 3
                        val = Me.D_CO2emissionsM2
                    Case 4
                        val = Me.E_CO2emissionsM2
                    Case 5
                        val = Me.F_CO2emissionsM2
                    Case 6
                        val = Me.G_CO2emissionsM2
                    Case 7
                        val = Me.H_CO2emissionsM2
                    Case 8
                        val = Me.I_CO2emissionsM2
                    Case 9
                        val = Me.J_CO2emissionsM2
                    Case 10
                        val = Me.K_CO2emissionsM2
                    ' SelectedIndex 11 reads L_CO2emissionsM2, the M2 figure for the same step
                    ' whose CO2emissions is L_CO2emissions.
                    Case 11
                        val = Me.L_CO2emissionsM2
                    Case 12
                        val = Me.M_CO2emissionsM2
                    Case 13
                        val = Me.N_CO2emissionsM2
                    Case 14
                        val = Me.O_CO2emissionsM2
                    Case 15
                        val = Me.P_CO2emissionsM2
                    Case 16
                        val = Me.Q_CO2emissionsM2
                    Case 17
                        val = Me.R_CO2emissionsM2
                    Case 18
                        val = Me.S_CO2emissionsM2
                    Case 19
                        val = Me.T_CO2emissionsM2
                    Case 20
                        val = Me.U_CO2emissionsM2
                    Case 21
                        val = Me.V_CO2emissionsM2
                End Select
                ' The stored M2 figure comes back as it is. It is not recomputed from CO2emissions
                ' when the getter runs.
                CO2emissionsM2 = val
            End Get
            Set(ByVal value As Double)
                ' A write with an index outside 0 to 21 is dropped without error.
                Select Case Me.SelectedIndex
                    ' Index 0 writes A_CO2emissionsM2 and leaves A_CO2emissions unchanged. Writing
                    ' only one of the two leaves the other at its earlier value.
                    Case 0
                        Me.A_CO2emissionsM2 = value
                    Case 1
                        Me.B_CO2emissionsM2 = value
                    Case 2
                        Me.C_CO2emissionsM2 = value
                    Case 3
                        Me.D_CO2emissionsM2 = value
                    Case 4
                        Me.E_CO2emissionsM2 = value
                    Case 5
                        Me.F_CO2emissionsM2 = value
                    Case 6
                        Me.G_CO2emissionsM2 = value
                    Case 7
                        Me.H_CO2emissionsM2 = value
                    Case 8
                        Me.I_CO2emissionsM2 = value
                    Case 9
                        Me.J_CO2emissionsM2 = value
                    Case 10
                        Me.K_CO2emissionsM2 = value
                    Case 11
                        Me.L_CO2emissionsM2 = value
                    Case 12
                        Me.M_CO2emissionsM2 = value
                    Case 13
                        Me.N_CO2emissionsM2 = value
                    Case 14
                        Me.O_CO2emissionsM2 = value
                    Case 15
                        Me.P_CO2emissionsM2 = value
                    Case 16
                        Me.Q_CO2emissionsM2 = value
                    Case 17
                        Me.R_CO2emissionsM2 = value
                    Case 18
                        Me.S_CO2emissionsM2 = value
                    Case 19
                        Me.T_CO2emissionsM2 = value
                    Case 20
                        Me.U_CO2emissionsM2 = value
                    Case 21
                        ' The write at index 21 goes to V_CO2emissionsM2.
                        Me.V_CO2emissionsM2 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Held in its own slot per step, independent of CO2emissions and CO2emissionsM2.
        ''' </summary>
        Public Property CO2emissionsD() As Double
            Get
                ' An index outside 0 to 21 returns 0.
                Dim val As Double = 0
                ' This getter reads slots ending in D, in the same letter order. Index 0 reads
                ' A_CO2emissionsD and index 21 reads V_CO2emissionsD.
                Select Case Me.SelectedIndex
                    Case 0
                        val = Me.A_CO2emissionsD
                    Case 1
                        val = Me.B_CO2emissionsD
                    Case 2
                        val = Me.C_CO2emissionsD
                    Case 3
                        val = Me.D_CO2emissionsD
                    Case 4
                        val = Me.E_CO2emissionsD
                    Case 5
                        val = Me.F_CO2emissionsD
                    Case 6
                        val = Me.G_CO2emissionsD
                    Case 7
                        val = Me.H_CO2emissionsD
                    Case 8
                        val = Me.I_CO2emissionsD
                    Case 9
                        val = Me.J_CO2emissionsD
                    Case 10
                        val = Me.K_CO2emissionsD
                    ' SelectedIndex 11 reads L_CO2emissionsD. It pairs with L_CO2emissions and
                    ' L_CO2emissionsM2 when SelectedIndex stays at 11 for all three reads.
                    Case 11
                        val = Me.L_CO2emissionsD
                    Case 12
                        val = Me.M_CO2emissionsD
                    Case 13
                        val = Me.N_CO2emissionsD
                    Case 14
                        val = Me.O_CO2emissionsD
                    Case 15
                        val = Me.P_CO2emissionsD
                    Case 16
                        val = Me.Q_CO2emissionsD
                    Case 17
                        val = Me.R_CO2emissionsD
                    Case 18
                        val = Me.S_CO2emissionsD
                    Case 19
                        val = Me.T_CO2emissionsD
                    Case 20
                        val = Me.U_CO2emissionsD
                    Case 21
                        val = Me.V_CO2emissionsD
                End Select
                ' The slot is returned as it is. Nothing here ties it to the other two emissions
                ' figures.
                CO2emissionsD = val
            End Get
            Set(ByVal value As Double)
                ' A write with an index outside 0 to 21 is dropped without error.
                Select Case Me.SelectedIndex
                    ' A write here changes only the D slot of the selected step. The other
                    ' emissions slots and the reduction slots keep their values.
                    Case 0
                        Me.A_CO2emissionsD = value
                    Case 1
                        Me.B_CO2emissionsD = value
                    Case 2
                        Me.C_CO2emissionsD = value
                    Case 3
                        Me.D_CO2emissionsD = value
                    Case 4
                        Me.E_CO2emissionsD = value
                    Case 5
                        Me.F_CO2emissionsD = value
                    Case 6
                        Me.G_CO2emissionsD = value
                    Case 7
                        Me.H_CO2emissionsD = value
                    Case 8
                        Me.I_CO2emissionsD = value
                    Case 9
                        Me.J_CO2emissionsD = value
                    Case 10
                        Me.K_CO2emissionsD = value
                    Case 11
                        Me.L_CO2emissionsD = value
                    Case 12
                        Me.M_CO2emissionsD = value
                    Case 13
                        Me.N_CO2emissionsD = value
                    Case 14
                        Me.O_CO2emissionsD = value
                    Case 15
                        Me.P_CO2emissionsD = value
                    Case 16
                        Me.Q_CO2emissionsD = value
                    Case 17
                        Me.R_CO2emissionsD = value
                    Case 18
                        Me.S_CO2emissionsD = value
                    Case 19
                        Me.T_CO2emissionsD = value
                    Case 20
                        Me.U_CO2emissionsD = value
                    Case 21
                        ' The write at index 21 goes to V_CO2emissionsD.
                        Me.V_CO2emissionsD = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' The reduction stored for the selected step. It is not derived here from the emissions
        ''' slots, so it stays as last set even if CO2emissions changes.
        ''' </summary>
        Public Property CO2reduction() As Double
            Get
                ' An index outside 0 to 21 returns 0, which reads as no reduction.
                Dim val As Double = 0
                ' The getter does not subtract emissions of adjacent steps. For example, if
                ' CO2emissions reads 4.2 at index 2 and 3.6 at index 3, this property at index 3
                ' still returns whatever was last stored in D_CO2reduction, not 0.6.
                Select Case Me.SelectedIndex
                    Case 0
                        val = Me.A_CO2reduction
                    Case 1
                        val = Me.B_CO2reduction
                    Case 2
                        val = Me.C_CO2reduction
                    Case 3
                        val = Me.D_CO2reduction
                    Case 4
                        val = Me.E_CO2reduction
                    Case 5
                        val = Me.F_CO2reduction
                    Case 6
                        val = Me.G_CO2reduction
                    Case 7
                        val = Me.H_CO2reduction
                    Case 8
                        val = Me.I_CO2reduction
                    Case 9
                        val = Me.J_CO2reduction
                    Case 10
                        val = Me.K_CO2reduction
                    ' SelectedIndex 11 reads L_CO2reduction, the reduction slot for the same step
                    ' as L_CO2emissions.
                    Case 11
                        val = Me.L_CO2reduction
                    Case 12
                        val = Me.M_CO2reduction
                    Case 13
                        val = Me.N_CO2reduction
                    Case 14
                        val = Me.O_CO2reduction
                    Case 15
                        val = Me.P_CO2reduction
                    Case 16
                        val = Me.Q_CO2reduction
                    Case 17
                        val = Me.R_CO2reduction
                    Case 18
                        val = Me.S_CO2reduction
                    Case 19
                        val = Me.T_CO2reduction
                    Case 20
                        val = Me.U_CO2reduction
                    Case 21
                        val = Me.V_CO2reduction
                End Select
                ' The stored reduction is returned unchanged. A later write to CO2emissions for
                ' this step is not reflected here until the reduction is written again.
                CO2reduction = val
            End Get
            Set(ByVal value As Double)
                ' A write with an index outside 0 to 21 is dropped without error.
                Select Case Me.SelectedIndex
                    ' Index 0 writes A_CO2reduction. No reduction slot exists here for Current_,
                    ' since PreviousEIvalue's Current_EIvalue case has no counterpart in this
                    ' property.
                    Case 0
                        Me.A_CO2reduction = value
                    Case 1
                        Me.B_CO2reduction = value
                    Case 2
                        Me.C_CO2reduction = value
                    Case 3
                        Me.D_CO2reduction = value
                    Case 4
                        Me.E_CO2reduction = value
                    Case 5
                        Me.F_CO2reduction = value
                    Case 6
                        Me.G_CO2reduction = value
                    Case 7
                        Me.H_CO2reduction = value
                    Case 8
                        Me.I_CO2reduction = value
                    Case 9
                        Me.J_CO2reduction = value
                    Case 10
                        Me.K_CO2reduction = value
                    Case 11
                        Me.L_CO2reduction = value
                    Case 12
                        Me.M_CO2reduction = value
                    Case 13
                        Me.N_CO2reduction = value
                    Case 14
                        Me.O_CO2reduction = value
                    Case 15
                        Me.P_CO2reduction = value
                    Case 16
                        Me.Q_CO2reduction = value
                    Case 17
                        Me.R_CO2reduction = value
                    Case 18
                        Me.S_CO2reduction = value
                    Case 19
                        Me.T_CO2reduction = value
                    Case 20
                        Me.U_CO2reduction = value
                    Case 21
                        ' The write at index 21 goes to V_CO2reduction, the last reduction slot.
                        Me.V_CO2reduction = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Held in its own slot per step, separate from CO2reduction. Both must be written for the
        ''' same SelectedIndex to stay consistent.
        ''' </summary>
        Public Property CO2reductionM2() As Double
            Get
                ' An index outside 0 to 21 returns 0.
                Dim val As Double = 0
                ' The letter order matches CO2reduction, so the same SelectedIndex reads the
                ' per-step reduction and its M2 counterpart for one step.
                Select Case Me.SelectedIndex
                    Case 0
                        val = Me.A_CO2reductionM2
                    Case 1
                        val = Me.B_CO2reductionM2
                    Case 2
                        val = Me.C_CO2reductionM2
                    Case 3
                        val = Me.D_CO2reductionM2
                    Case 4
                        val = Me.E_CO2reductionM2
                    Case 5
                        val = Me.F_CO2reductionM2
                    Case 6
                        val = Me.G_CO2reductionM2
                    Case 7
                        val = Me.H_CO2reductionM2
                    Case 8
                        val = Me.I_CO2reductionM2
                    Case 9
                        val = Me.J_CO2reductionM2
                    Case 10
                        val = Me.K_CO2reductionM2
                    ' SelectedIndex 11 reads L_CO2reductionM2, next to L_CO2reduction for the same
                    ' step.
                    Case 11
                        val = Me.L_CO2reductionM2
                    Case 12
                        val = Me.M_CO2reductionM2
                    Case 13
                        val = Me.N_CO2reductionM2
                    Case 14
                        val = Me.O_CO2reductionM2
                    Case 15
                        val = Me.P_CO2reductionM2
                    Case 16
                        val = Me.Q_CO2reductionM2
                    Case 17
                        val = Me.R_CO2reductionM2
                    Case 18
                        val = Me.S_CO2reductionM2
                    Case 19
                        val = Me.T_CO2reductionM2
                    Case 20
                        val = Me.U_CO2reductionM2
                    Case 21
                        val = Me.V_CO2reductionM2
                End Select
                ' The M2 reduction is returned as stored. It is not derived from CO2emissionsM2 of
                ' this or any other step.
                CO2reductionM2 = val
            End Get
            Set(ByVal value As Double)
                ' A write with an index outside 0 to 21 is dropped without error.
                Select Case Me.SelectedIndex
                    ' Index 0 writes A_CO2reductionM2 only. A_CO2reduction and A_CO2emissionsM2
                    ' stay as they were, so each figure for a step needs its own write with the
                    ' same SelectedIndex.
                    Case 0
                        Me.A_CO2reductionM2 = value
                    Case 1
                        Me.B_CO2reductionM2 = value
                    Case 2
                        Me.C_CO2reductionM2 = value
                    Case 3
                        Me.D_CO2reductionM2 = value
                    Case 4
                        Me.E_CO2reductionM2 = value
                    Case 5
                        Me.F_CO2reductionM2 = value
                    Case 6
                        Me.G_CO2reductionM2 = value
                    Case 7
                        Me.H_CO2reductionM2 = value
                    Case 8
                        Me.I_CO2reductionM2 = value
                    Case 9
                        Me.J_CO2reductionM2 = value
                    Case 10
                        Me.K_CO2reductionM2 = value
                    Case 11
                        Me.L_CO2reductionM2 = value
                    Case 12
                        Me.M_CO2reductionM2 = value
                    Case 13
                        Me.N_CO2reductionM2 = value
                    Case 14
                        Me.O_CO2reductionM2 = value
                    Case 15
                        Me.P_CO2reductionM2 = value
                    Case 16
                        Me.Q_CO2reductionM2 = value
                    Case 17
                        Me.R_CO2reductionM2 = value
                    Case 18
                        Me.S_CO2reductionM2 = value
                    Case 19
                        Me.T_CO2reductionM2 = value
                    Case 20
                        Me.U_CO2reductionM2 = value
                    Case 21
                        ' The write at index 21 goes to V_CO2reductionM2, the last slot any
                        ' property in this structure writes.
                        Me.V_CO2reductionM2 = value
                End Select
            End Set
        End Property

    End Structure
End Class
