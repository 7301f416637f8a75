' Turns the lettered improvement results held on an SAP2009Improvements object into a list of
' recommendation records, adding title, text and action wording looked up by recommendation number
' in the ED_ImprovementMeasures table. The SAP2009Recommendations constructor reads each letter's
' values by reflection and keeps every letter not marked "Not Applicable". It fills in wording and
' a running number only for those marked "Recommended". The other methods then filter, total or
' count that list. A separate structure holds an indicative cost and unit for each letter A to V
' and exposes whichever SelectedIndex picks through one property pair. Option Compare Text makes
' every string comparison below case-insensitive, including the region and status checks.
Option Compare Text

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Holds one cost and unit-of-measure pair per letter, A at index 0 through V at index 21, so
    ''' callers can address a letter by number instead of by field name.
    ''' </summary>
    Public Structure sCarbonInHomes_IndicativeCosts
        Public Const NoOfImprovements As Integer = 21
        Public Const A_Index As Integer = 0
        Public Const B_Index As Integer = 1
        Public Const C_Index As Integer = 2
        Public Const D_Index As Integer = 3
        Public Const E_Index As Integer = 4
        Public Const F_Index As Integer = 5
        Public Const G_Index As Integer = 6
        Public Const H_Index As Integer = 7
        Public Const I_Index As Integer = 8
        Public Const J_Index As Integer = 9
        Public Const K_Index As Integer = 10
        Public Const L_Index As Integer = 11
        Public Const M_Index As Integer = 12
        Public Const N_Index As Integer = 13
        Public Const O_Index As Integer = 14
        Public Const P_Index As Integer = 15
        Public Const Q_Index As Integer = 16
        Public Const R_Index As Integer = 17
        Public Const S_Index As Integer = 18
        Public Const T_Index As Integer = 19
        Public Const U_Index As Integer = 20
        Public Const V_Index As Integer = 21
        ''' <summary>
        ''' Chooses which lettered pair IndicativeCost and UOM read and write; a value outside 0 to
        ''' 21 makes the getters return 0 or "" and the setters do nothing.
        ''' </summary>
        Public SelectedIndex As Integer
        Public CostCode As Integer
        Public DateUpdated As Date

        Public A_IndicativeCost As Double
        Public A_UOM As String
        Public B_IndicativeCost As Double
        Public B_UOM As String
        Public C_IndicativeCost As Double
        Public C_UOM As String
        Public D_IndicativeCost As Double
        Public D_UOM As String
        Public E_IndicativeCost As Double
        Public E_UOM As String
        Public F_IndicativeCost As Double
        Public F_UOM As String
        Public G_IndicativeCost As Double
        Public G_UOM As String
        Public H_IndicativeCost As Double
        Public H_UOM As String
        Public I_IndicativeCost As Double
        Public I_UOM As String
        Public J_IndicativeCost As Double
        Public J_UOM As String
        Public K_IndicativeCost As Double
        Public K_UOM As String
        Public L_IndicativeCost As Double
        Public L_UOM As String
        Public M_IndicativeCost As Double
        Public M_UOM As String
        Public N_IndicativeCost As Double
        Public N_UOM As String
        Public O_IndicativeCost As Double
        Public O_UOM As String
        Public P_IndicativeCost As Double
        Public P_UOM As String
        Public Q_IndicativeCost As Double
        Public Q_UOM As String
        Public R_IndicativeCost As Double
        Public R_UOM As String
        Public S_IndicativeCost As Double
        Public S_UOM As String
        Public T_IndicativeCost As Double
        Public T_UOM As String
        Public U_IndicativeCost As Double
        Public U_UOM As String
        Public V_IndicativeCost As Double
        Public V_UOM As String

        ''' <summary>
        ''' Points the selector back at A and clears all 22 cost and unit pairs, leaving CostCode
        ''' and DateUpdated as they were. Because this is a structure, Init and the property setters
        ''' change only the instance they are called on, never a copy taken from it.
        ''' </summary>
        Public Overloads Sub Init()
            SelectedIndex = 0

            A_IndicativeCost = 0 : A_UOM = ""
            B_IndicativeCost = 0 : B_UOM = ""
            C_IndicativeCost = 0 : C_UOM = ""
            D_IndicativeCost = 0 : D_UOM = ""
            E_IndicativeCost = 0 : E_UOM = ""
            F_IndicativeCost = 0 : F_UOM = ""
            G_IndicativeCost = 0 : G_UOM = ""
            H_IndicativeCost = 0 : H_UOM = ""
            I_IndicativeCost = 0 : I_UOM = ""
            J_IndicativeCost = 0 : J_UOM = ""
            K_IndicativeCost = 0 : K_UOM = ""
            L_IndicativeCost = 0 : L_UOM = ""
            M_IndicativeCost = 0 : M_UOM = ""
            N_IndicativeCost = 0 : N_UOM = ""
            O_IndicativeCost = 0 : O_UOM = ""
            P_IndicativeCost = 0 : P_UOM = ""
            Q_IndicativeCost = 0 : Q_UOM = ""
            R_IndicativeCost = 0 : R_UOM = ""
            S_IndicativeCost = 0 : S_UOM = ""
            T_IndicativeCost = 0 : T_UOM = ""
            U_IndicativeCost = 0 : U_UOM = ""
            V_IndicativeCost = 0 : V_UOM = ""
        End Sub

        ''' <summary>
        ''' Maps SelectedIndex onto the matching lettered field, e.g. SelectedIndex = 2 reads or
        ''' writes C_IndicativeCost, so a loop can set SelectedIndex and then use this one property
        ''' for every letter.
        ''' </summary>
        Public Property IndicativeCost() As Double
            Get
                Select Case SelectedIndex
                    Case A_Index : Return A_IndicativeCost
                    Case B_Index : Return B_IndicativeCost
                    Case C_Index : Return C_IndicativeCost
                    Case D_Index : Return D_IndicativeCost
                    Case E_Index : Return E_IndicativeCost
                    Case F_Index : Return F_IndicativeCost
                    Case G_Index : Return G_IndicativeCost
                    Case H_Index : Return H_IndicativeCost
                    Case I_Index : Return I_IndicativeCost
                    Case J_Index : Return J_IndicativeCost
                    Case K_Index : Return K_IndicativeCost
                    Case L_Index : Return L_IndicativeCost
                    Case M_Index : Return M_IndicativeCost
                    Case N_Index : Return N_IndicativeCost
                    Case O_Index : Return O_IndicativeCost
                    Case P_Index : Return P_IndicativeCost
                    Case Q_Index : Return Q_IndicativeCost
                    Case R_Index : Return R_IndicativeCost
                    Case S_Index : Return S_IndicativeCost
                    Case T_Index : Return T_IndicativeCost
                    Case U_Index : Return U_IndicativeCost
                    Case V_Index : Return V_IndicativeCost
                End Select
                ' Reached only when SelectedIndex matches no letter, so an out-of-range selector
                ' reads as a zero cost.
                Return 0
            End Get
            Set(ByVal Value As Double)
                Select Case SelectedIndex
                    Case A_Index : A_IndicativeCost = Value
                    Case B_Index : B_IndicativeCost = Value
                    Case C_Index : C_IndicativeCost = Value
                    Case D_Index : D_IndicativeCost = Value
                    Case E_Index : E_IndicativeCost = Value
                    Case F_Index : F_IndicativeCost = Value
                    Case G_Index : G_IndicativeCost = Value
                    Case H_Index : H_IndicativeCost = Value
                    Case I_Index : I_IndicativeCost = Value
                    Case J_Index : J_IndicativeCost = Value
                    Case K_Index : K_IndicativeCost = Value
                    Case L_Index : L_IndicativeCost = Value
                    Case M_Index : M_IndicativeCost = Value
                    Case N_Index : N_IndicativeCost = Value
                    Case O_Index : O_IndicativeCost = Value
                    Case P_Index : P_IndicativeCost = Value
                    Case Q_Index : Q_IndicativeCost = Value
                    Case R_Index : R_IndicativeCost = Value
                    Case S_Index : S_IndicativeCost = Value
                    Case T_Index : T_IndicativeCost = Value
                    Case U_Index : U_IndicativeCost = Value
                    Case V_Index : V_IndicativeCost = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Works exactly like IndicativeCost but on the unit strings, using the same SelectedIndex;
        ''' set the index before touching either property.
        ''' </summary>
        Public Property UOM() As String
            Get
                Select Case SelectedIndex
                    Case A_Index : Return A_UOM
                    Case B_Index : Return B_UOM
                    Case C_Index : Return C_UOM
                    Case D_Index : Return D_UOM
                    Case E_Index : Return E_UOM
                    Case F_Index : Return F_UOM
                    Case G_Index : Return G_UOM
                    Case H_Index : Return H_UOM
                    Case I_Index : Return I_UOM
                    Case J_Index : Return J_UOM
                    Case K_Index : Return K_UOM
                    Case L_Index : Return L_UOM
                    Case M_Index : Return M_UOM
                    Case N_Index : Return N_UOM
                    Case O_Index : Return O_UOM
                    Case P_Index : Return P_UOM
                    Case Q_Index : Return Q_UOM
                    Case R_Index : Return R_UOM
                    Case S_Index : Return S_UOM
                    Case T_Index : Return T_UOM
                    Case U_Index : Return U_UOM
                    Case V_Index : Return V_UOM
                End Select
                ' Out-of-range selector reads as an empty unit.
                Return ""
            End Get
            Set(ByVal Value As String)
                Select Case SelectedIndex
                    Case A_Index : A_UOM = Value
                    Case B_Index : B_UOM = Value
                    Case C_Index : C_UOM = Value
                    Case D_Index : D_UOM = Value
                    Case E_Index : E_UOM = Value
                    Case F_Index : F_UOM = Value
                    Case G_Index : G_UOM = Value
                    Case H_Index : H_UOM = Value
                    Case I_Index : I_UOM = Value
                    Case J_Index : J_UOM = Value
                    Case K_Index : K_UOM = Value
                    Case L_Index : L_UOM = Value
                    Case M_Index : M_UOM = Value
                    Case N_Index : N_UOM = Value
                    Case O_Index : O_UOM = Value
                    Case P_Index : P_UOM = Value
                    Case Q_Index : Q_UOM = Value
                    Case R_Index : R_UOM = Value
                    Case S_Index : S_UOM = Value
                    Case T_Index : T_UOM = Value
                    Case U_Index : U_UOM = Value
                    Case V_Index : V_UOM = Value
                End Select
            End Set
        End Property
    End Structure 'sCarbonInHomes_IndicativeCosts

    ''' <summary>
    ''' Built once from an improvements object and the assessment data; afterwards its methods only
    ''' read the Recommendations list the constructor filled.
    ''' </summary>
    Public Class SAP2009Recommendations
        ''' <summary>
        ''' Starts as an empty array rather than Nothing, so the For Each loops below run zero times
        ''' if no letter is kept.
        ''' </summary>
        Public Recommendations() As CalcRecommendations = New CalcRecommendations() {}

        ''' <summary>
        ''' Needs objIM to expose public fields named as a letter plus a suffix, such as C_SAPvalue
        ''' or C_Status, for every letter A to V; it needs a database holding the wording columns
        ''' chosen below.
        ''' </summary>
        Public Sub New(ByVal objIM As SAP2009Calculations.SAP2009Improvements, _
            ByVal objRdData As RdSAP2009Data)
            Dim strFields() As String
            Dim objFields(2) As Object
            Dim intCount As Integer
            Dim strOptions() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", _
                "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"}
            Dim intRows As Integer = 0
            Dim sql As SAP2009sqlInterface
            Dim strWHERE As String
            Dim strOpt As String
            Dim objRec As CalcRecommendations

            ' WelshEPC is checked first, so it wins over any region; otherwise the region string
            ' picks the column set, compared without regard to case.
            If objRdData.WelshEPC Then
                strFields = New String() {"RecTitle_Welsh", "RecText_Welsh", _
                    "RecAction_Welsh"}
            ElseIf objRdData.Region = "England and Wales" Then
                strFields = New String() {"RecTitle", "RecText", _
                    "RecAction"}
            ElseIf objRdData.Region = "Scotland" Then
                strFields = New String() {"RecTitle_Scotland", "RecText_Scotland", _
                    "RecAction_Scotland"}
            ElseIf objRdData.Region = "Northern Ireland" Then
                strFields = New String() {"RecTitle_NI", "RecText_NI", _
                    "RecAction_NI"}
            Else
                ' An unrecognised region fails here, before any database connection is opened.
                Throw New System.Exception("Could not determine recommendation language to use " & _
                    "for '" & objRdData.Region & "'")
            End If

            intRows = 0
            strOptions = New String() {"A", "B", "C", "D", "E", "F", "G", "H", "I", _
                "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"}
            ' The connection is opened outside the Try, so a failure to open skips the Finally
            ' block; once open, the Finally closes it on both success and any exception inside the
            ' loop.
            sql = New SAP2009sqlInterface
            sql.sqlOpenConnection()
            Try
            ' Running number given only to "Recommended" entries, starting at 1.
            intCount = 1

            For Each strOpt In strOptions
                objRec = New CalcRecommendations
                objRec.Letter = strOpt
                If strOpt = "A" Or strOpt = "B" Or strOpt = "C" Or _
                    strOpt = "D" Or strOpt = "E" Or strOpt = "F" Or strOpt = "G" Or _
                    strOpt = "H" Then
                    objRec.CostLevel = RecommendationCost.Lower
                ElseIf strOpt = "I" Or strOpt = "J" Or strOpt = "K" Or _
                    strOpt = "L" Or strOpt = "M" Then
                    objRec.CostLevel = RecommendationCost.Higher
                Else
                    objRec.CostLevel = RecommendationCost.Further
                End If
                ' Type.GetField returns Nothing when no public field has that name, and GetValue
                ' on Nothing throws, so a missing suffix field for any letter stops construction.
                ' The values are converted to the CalcRecommendations field types on assignment.
                objRec.RecNumber = objIM.GetType.GetField(strOpt & "_RecNumber").GetValue(objIM)
                objRec.SAPvalue = objIM.GetType.GetField(strOpt & "_SAPvalue").GetValue(objIM)
                objRec.EIvalue = objIM.GetType.GetField(strOpt & "_EIvalue").GetValue(objIM)
                objRec.SAPrating = objIM.GetType.GetField(strOpt & "_SAPrating").GetValue(objIM)
                objRec.EIrating = objIM.GetType.GetField(strOpt & "_EIrating").GetValue(objIM)
                objRec.SAPband = objIM.GetType.GetField(strOpt & "_SAPband").GetValue(objIM)
                objRec.EIband = objIM.GetType.GetField(strOpt & "_EIband").GetValue(objIM)
                objRec.IndicativeCost = objIM.GetType.GetField(strOpt & "_IndicativeCost").GetValue(objIM)
                objRec.CostSaving = objIM.GetType.GetField(strOpt & "_CostSaving").GetValue(objIM)
                objRec.SAPchange = objIM.GetType.GetField(strOpt & "_SAPchange").GetValue(objIM)
                objRec.EIchange = objIM.GetType.GetField(strOpt & "_EIchange").GetValue(objIM)
                objRec.Selected = objIM.GetType.GetField(strOpt & "_Selected").GetValue(objIM)
                objRec.Status = objIM.GetType.GetField(strOpt & "_Status").GetValue(objIM)
                objRec.Cancelled = objIM.GetType.GetField(strOpt & "_Cancelled").GetValue(objIM)

                ' Entries marked "Not Applicable" are dropped entirely; every other status is
                ' kept, but only "Recommended" ones get wording and a Counter. The array grows by
                ' one slot per kept entry, with intRows as the next free index.
                If objRec.Status <> "Not Applicable" Then
                    ReDim Preserve Recommendations(intRows)

                    If objRec.Status = "Recommended" Then
                        ' The WHERE clause is built from the recommendation number passed through
                        ' sqlText.
                        strWHERE = "RecNumber = " & sql.sqlText(objRec.RecNumber)

                        ' objFields is filled in the same order as strFields, so slot 0 is the
                        ' title, 1 the text and 2 the action, whichever regional column set was
                        ' chosen.
                        If sql.sqlFindFields("ED_ImprovementMeasures", strFields, objFields, strWHERE, Nothing) Then
                            objRec.RecTitle = objFields(0)
                            objRec.RecText = objFields(1)
                            objRec.RecAction = objFields(2)
                        Else
                            ' A recommended measure with no matching table row aborts the whole
                            ' constructor; the Finally block still closes the connection.
                            Throw New System.Exception("Could not find RecNumber " & objRec.RecNumber & _
                                " for recommendation " & strOpt)
                        End If

                        ' Numbers are in letter order over recommended entries only: if A and C
                        ' are "Recommended" and B has another status, A gets 1, C gets 2 and B
                        ' keeps Counter 0.
                        objRec.Counter = intCount
                        intCount = intCount + 1
                    End If

                    ' The structure is stored by value, so the next loop pass creates a fresh
                    ' record rather than altering this one.
                    Recommendations(intRows) = objRec
                    intRows = intRows + 1
                End If
            Next strOpt
            Finally
            sql.sqlCloseConnection()
            End Try
        End Sub

        ''' <summary>
        ''' Returns a new array of copies of the "Recommended" entries in the given cost band, in
        ''' letter order, or an empty array when none match. Other statuses are never returned, even
        ''' in the right band.
        ''' </summary>
        Public Function GetCostMeasures(ByVal CostLevel As RecommendationCost) As CalcRecommendations()
            Dim objCost() As CalcRecommendations = New CalcRecommendations() {}
            Dim objRec As CalcRecommendations
            Dim intRow As Integer = 0

            For Each objRec In Recommendations
                ' The empty branches act as "skip": a wrong band or a status other than
                ' "Recommended" adds nothing.
                If objRec.CostLevel <> CostLevel Then
                ElseIf objRec.Status <> "Recommended" Then

                Else
                    ReDim Preserve objCost(intRow)
                    objCost(intRow) = objRec
                    intRow += 1
                End If
            Next objRec

            Return objCost
        End Function

        ''' <summary>
        ''' Totals the CostSaving values, not the indicative costs, of the recommended measures in
        ''' one band. For example, savings of 120 and 45 give 165, and a band with no recommended
        ''' measures gives 0.
        ''' </summary>
        Public Function FigureOutTotalCost(ByVal CostLevel As RecommendationCost) As Double
            Dim objCost() As CalcRecommendations = GetCostMeasures(CostLevel)
            Dim objRec As CalcRecommendations

            FigureOutTotalCost = 0

            For Each objRec In objCost
                FigureOutTotalCost = FigureOutTotalCost + objRec.CostSaving
            Next objRec
        End Function

        ''' <summary>
        ''' Counts stored entries whose status equals the argument, ignoring case; "Not Applicable"
        ''' always counts 0 because the constructor never stores those entries.
        ''' </summary>
        Public Function StatusCount(ByVal Status As String) As Integer
            Dim objRec As CalcRecommendations

            StatusCount = 0

            For Each objRec In Recommendations
                If objRec.Status = Status Then StatusCount += 1
            Next objRec
        End Function
    End Class

    ''' <summary>
    ''' One lettered improvement result plus its looked-up wording. IndicativeCost and Cancelled are
    ''' held as strings and CostSaving as a whole number, whatever type the source fields have.
    ''' RecTitle, RecText, RecAction and Counter stay unset for entries that are not "Recommended".
    ''' </summary>
    Public Structure CalcRecommendations
        Dim Letter As String
        Dim CostLevel As RecommendationCost
        Dim RecNumber As Integer
        Dim SAPvalue As Double
        Dim EIvalue As Double
        Dim SAPrating As Integer
        Dim EIrating As Integer
        Dim SAPband As String
        Dim EIband As String
        Dim IndicativeCost As String
        Dim CostSaving As Integer
        Dim SAPchange As Double
        Dim EIchange As Double
        Dim Selected As Boolean
        Dim Status As String
        Dim Cancelled As String
        Dim Counter As Integer
        Dim RecAction As String
        Dim RecText As String
        Dim RecTitle As String
    End Structure

    Enum RecommendationCost
        Higher = 0
        Lower = 1
        Further = 2
    End Enum

    ''' <summary>
    ''' Values 1 to 18 are the SAP output types. The ALTAZO types start at 100 so the two ranges stay
    ''' apart.
    ''' </summary>
    Enum sapOutputType
        ''' <summary>
        ''' Each member has an explicit number, so adding or reordering members leaves the existing
        ''' numbers unchanged.
        ''' </summary>
        sapOutputType_InputData = 1
        sapOutputType_InputDataI = 2
        sapOutputType_RHI = 3
        sapOutputType_FEE = 4
        sapOutputType_SAP = 5
        sapOutputType_DER = 6
        sapOutputType_TER = 7
        sapOutputType_SAPI = 8
        sapOutputType_Summary = 9
        sapOutputType_BRegs = 10
        sapOutputType_Overheating = 11
        sapOutputType_ZCHCertificate = 12
        sapOutputType_Improvements = 13
        sapOutputType_EPCDataRDSAP = 14
        sapOutputType_InputDataRDSAP = 15
        sapOutputType_InputDataIRDSAP = 16
        sapOutputType_ImprovementsRDSAP = 17
        sapOutputType_BoilerDetails = 18

        'ALTAZO OUTPUT TYPES
        altazoOutputType_PropertyList = 100
        altazoOutputType_ErrorList = 101
        altazoOutputType_Summary = 102
        altazoOutputType_AnalysisCO2 = 103
    End Enum
End Class
