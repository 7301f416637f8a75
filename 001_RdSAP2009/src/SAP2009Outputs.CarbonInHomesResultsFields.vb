Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    Partial Public Structure sCarbonInHomes_Def

        ' <Include Expressions (Value translations)>
        ' </Include Expressions>

        Public Property Measure As String
            Get
                ' This is preset so that an index outside 0 to 21 reads back as "" rather than
                ' Nothing. A field inside the range that was never assigned still reads back as
                ' Nothing, because string fields of a structure start as Nothing.
                Measure = ""
                ' The arms map 0 to A_Measure through 21 to V_Measure, one letter per step, and
                ' only the first matching arm runs. For example, with SelectedIndex at 3, Case 3
                ' assigns D_Measure to the property name, and that value is what End Get returns.
                ' A String cannot be changed in place, so a caller cannot alter D_Measure through
                ' the string it gets back. A change has to go through the setter below.
                Select Case SelectedIndex
                    ' Each later arm adds one to the index and moves on one letter, so index n
                    ' selects the letter at position n + 1: 0 gives A, 10 gives K and 21 gives V.
                    Case 0
                        Measure = A_Measure
                    Case 1
                        Measure = B_Measure
                    Case 2
                        Measure = C_Measure
                    Case 3
                        Measure = D_Measure
                    Case 4
                        Measure = E_Measure
                    Case 5
                        Measure = F_Measure
                    Case 6
                        Measure = G_Measure
                    Case 7
                        Measure = H_Measure
                    Case 8
                        Measure = I_Measure
                    Case 9
                        Measure = J_Measure
                    Case 10
                        ' Index 10 reaching K, the eleventh letter, confirms the one-step pattern.
                        ' A repeated arm number would leave its second arm unreachable, because
                        ' Select Case stops at the first match. A skipped number would send that
                        ' index to the "" preset.
                        Measure = K_Measure
                    Case 11
                        Measure = L_Measure
                    Case 12
                        Measure = M_Measure
                    Case 13
                        Measure = N_Measure
                    Case 14
                        Measure = O_Measure
                    Case 15
                        Measure = P_Measure
                    Case 16
                        Measure = Q_Measure
                    Case 17
                        Measure = R_Measure
                    Case 18
                        Measure = S_Measure
                    Case 19
                        Measure = T_Measure
                    Case 20
                        Measure = U_Measure
                    Case 21
                        ' V_Measure is the last field the getter can reach. SelectedIndex 22 or a
                        ' negative index matches no arm, so the preset "" is what comes back.
                        Measure = V_Measure
                End Select
            End Get
            Set(ByVal value As String)
                ' There is no Case Else, so an index outside 0 to 21 matches no arm. The assigned
                ' value is then dropped, every field keeps its old content, and no error is
                ' raised.
                Select Case SelectedIndex
                    ' The setter writes one field per call. For example, with SelectedIndex 5 and
                    ' value "x", Case 5 sets F_Measure to "x". A_Measure through E_Measure and
                    ' G_Measure through V_Measure keep what they held.
                    Case 0
                        ' Assigning Nothing here stores Nothing. A later read at index 0 then
                        ' returns Nothing, not "", because the getter's "" preset is replaced by
                        ' whatever the field holds.
                        A_Measure = value
                    Case 1
                        B_Measure = value
                    Case 2
                        C_Measure = value
                    Case 3
                        D_Measure = value
                    Case 4
                        E_Measure = value
                    Case 5
                        F_Measure = value
                    Case 6
                        G_Measure = value
                    Case 7
                        H_Measure = value
                    Case 8
                        I_Measure = value
                    Case 9
                        J_Measure = value
                    ' The setter's arms must pair each number with the same letter as the getter's
                    ' arms. If index 10 wrote one field here and read another in the getter, a
                    ' value written at 10 would not read back at 10.
                    Case 10
                        K_Measure = value
                    Case 11
                        L_Measure = value
                    Case 12
                        M_Measure = value
                    Case 13
                        N_Measure = value
                    Case 14
                        O_Measure = value
                    Case 15
                        P_Measure = value
                    Case 16
                        Q_Measure = value
                    Case 17
                        R_Measure = value
                    Case 18
                        S_Measure = value
                    Case 19
                        T_Measure = value
                    Case 20
                        U_Measure = value
                    Case 21
                        ' The structure is a value type, so this write changes only the copy the
                        ' property is called on. A copy made by assigning the structure to another
                        ' variable, or by passing it ByVal, can be set without the original
                        ' V_Measure changing.
                        V_Measure = value
                End Select

            End Set

        End Property

    End Structure
    Partial Public Structure sCarbonInHomes_Results

        'The No. is also included in the program code, so can not readily be changed
        Public Const NoOfImprovements As Integer = 21

        ' Shared for the entire run 

        Public Const A_Index As Integer = 0
        ''' <summary>
        ''' A_Index is 0 and the letters follow one per index up to V_Index = 21. NoOfImprovements
        ''' is also 21, the same as V_Index, so it is the highest index and not the number of
        ''' measures: a loop For i = 0 To NoOfImprovements runs 22 times, once for each letter A to
        ''' V. The numbering must stay in step with the Case arms of sCarbonInHomes_Def.Measure,
        ''' where 0 is A_Measure and 21 is V_Measure. Renumbering one side without the other pairs a
        ''' constant with the wrong measure.
        ''' </summary>
        Public Const B_Index As Integer = 1
        ''' <summary>
        ''' Const values are compiled into the code that uses them as literal numbers. Code in
        ''' another assembly built against these numbers keeps the old values until it is rebuilt,
        ''' so a renumbering takes effect everywhere only after a full rebuild.
        ''' </summary>
        Public Const C_Index As Integer = 2
        Public Const D_Index As Integer = 3
        Public Const E_Index As Integer = 4
        Public Const F_Index As Integer = 5
        Public Const G_Index As Integer = 6
        Public Const H_Index As Integer = 7
        Public Const I_Index As Integer = 8
        Public Const J_Index As Integer = 9
        ''' <summary>
        ''' K_Index is 10, which matches a count from A at 0: K is the eleventh letter and V, the
        ''' twenty-second, is 21. A constant that breaks this count points at the wrong block of
        ''' fields below.
        ''' </summary>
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
        ''' <summary>
        ''' V_Index and NoOfImprovements are separate constants that happen to hold the same number.
        ''' A new letter W would need W_Index at 22, NoOfImprovements raised to 22, an arm for 22 in
        ''' both the getter and setter of sCarbonInHomes_Def.Measure, and a full 32-field W block.
        ''' Missing any one of these leaves the index range and the fields out of step.
        ''' </summary>
        Public Const V_Index As Integer = 21


        ''' <summary>
        ''' This is separate from sCarbonInHomes_Def.SelectedIndex, so setting one does not set the
        ''' other. A structure declared without New starts with it at 0.
        ''' </summary>
        Public SelectedIndex As Integer
        ''' <summary>
        ''' An Integer field starts at 0, so a ProjectCode of 0 cannot be told apart from one never
        ''' assigned. Under Option Strict Off, assigning a String to it in this file converts at run
        ''' time, and text that is not a number raises an InvalidCastException.
        ''' </summary>
        Public ProjectCode As Integer
        ''' <summary>
        ''' DatasetType starts as Nothing. The &amp; operator treats Nothing as an empty string, so
        ''' concatenating it raises no error. Calling a member on it, such as .Length or .Trim,
        ''' raises a NullReferenceException until it is set.
        ''' </summary>
        Public DatasetType As String
        ''' <summary>
        ''' In Visual Basic the = operator treats Nothing and "" as equal for strings, so If
        ''' DatasetName = "" is true for both an unset name and an empty one. Only an Is Nothing
        ''' test tells them apart.
        ''' </summary>
        Public DatasetName As String
        ''' <summary>
        ''' A Date cannot hold Nothing as empty. Until it is assigned, this holds Date.MinValue, so
        ''' a test for an unset date has to compare against that value.
        ''' </summary>
        Public DatasetDate As Date
        ''' <summary>
        ''' TotalCount and TotalPropertyCodes, like ErrorCount and ErrorPropertyCodes, are plain
        ''' fields. Nothing in the structure keeps a count in step with its codes string, so code
        ''' that adds to one has to add to the other itself.
        ''' </summary>
        Public TotalCount As Integer
        ''' <summary>
        ''' A String is never changed in place, so building this text by repeated concatenation
        ''' copies the whole string at every step. The cost grows with the length already held.
        ''' </summary>
        Public TotalPropertyCodes As String
        ''' <summary>
        ''' ErrorCount is a counter of its own. Nothing in the structure keeps it at or below
        ''' TotalCount or derives one from the other.
        ''' </summary>
        Public ErrorCount As Integer
        Public ErrorPropertyCodes As String

        ' Carbon

        Public CO2emissionsHeating As Double
        ''' <summary>
        ''' Heating, water, cooling and lighting each get CO2 emissions, energy cost and primary
        ''' energy. The same twelve names recur below with a D suffix in the deflated block and an
        ''' M2 suffix in the per m² block, so a new end use needs an entry in all three blocks.
        ''' </summary>
        Public CO2emissionsWater As Double
        ''' <summary>
        ''' The four CO2 fields run in the fixed order heating, water, cooling, lighting. The cost
        ''' and primary energy groups repeat that order, so the n-th field of each group refers to
        ''' the same end use.
        ''' </summary>
        Public CO2emissionsCooling As Double
        Public CO2emissionsLighting As Double
        ''' <summary>
        ''' Costs are held as Double, a binary floating-point type. Values such as 0.1 and 0.2 are
        ''' stored approximately, so their sum is not exactly 0.3. Totals built from these fields
        ''' should be rounded or compared within a tolerance rather than tested for exact equality.
        ''' </summary>
        Public EnergyCostHeating As Double
        Public EnergyCostWater As Double
        Public EnergyCostCooling As Double
        Public EnergyCostLighting As Double
        ''' <summary>
        ''' Like every Double field here, this starts at 0.0, which reads the same as a genuine zero
        ''' result. Nothing in the structure marks whether it has been assigned.
        ''' </summary>
        Public PrimaryEnergyHeating As Double
        Public PrimaryEnergyWater As Double
        Public PrimaryEnergyCooling As Double
        Public PrimaryEnergyLighting As Double
        ' Carbon Deflated

        Public CO2emissionsHeatingD As Double
        ''' <summary>
        ''' The deflated group repeats the plain group field for field and in the same order, with D
        ''' added to each name. Copying by position between the two groups therefore pairs like with
        ''' like.
        ''' </summary>
        Public CO2emissionsWaterD As Double
        Public CO2emissionsCoolingD As Double
        Public CO2emissionsLightingD As Double
        Public EnergyCostHeatingD As Double
        Public EnergyCostWaterD As Double
        Public EnergyCostCoolingD As Double
        Public EnergyCostLightingD As Double
        Public PrimaryEnergyHeatingD As Double
        Public PrimaryEnergyWaterD As Double
        Public PrimaryEnergyCoolingD As Double
        Public PrimaryEnergyLightingD As Double
        ' Carbon per m²

        Public CO2emissionsHeatingM2 As Double
        ''' <summary>
        ''' The per m² group keeps the same twelve-field order. These end-use groups run plain, then
        ''' D, then M2, but the score blocks below list their M2 fields before their D fields. Code
        ''' that walks fields by position must allow for the swap.
        ''' </summary>
        Public CO2emissionsWaterM2 As Double
        Public CO2emissionsCoolingM2 As Double
        Public CO2emissionsLightingM2 As Double
        Public EnergyCostHeatingM2 As Double
        Public EnergyCostWaterM2 As Double
        Public EnergyCostCoolingM2 As Double
        Public EnergyCostLightingM2 As Double
        Public PrimaryEnergyHeatingM2 As Double
        Public PrimaryEnergyWaterM2 As Double
        Public PrimaryEnergyCoolingM2 As Double
        Public PrimaryEnergyLightingM2 As Double

        ' Current Scores

        Public Current_SAPvalue As Double
        ''' <summary>
        ''' Each score set holds a Double value, an Integer rating and a String band for both SAP
        ''' and EI. Under Option Strict Off, a Double assigned to a rating field is converted
        ''' implicitly and rounded half to even: 72.5 becomes 72 and 73.5 becomes 74.
        ''' </summary>
        Public Current_SAPrating As Integer
        ''' <summary>
        ''' Band strings start as Nothing. Whether "c" and "C" compare equal depends on the Option
        ''' Compare setting of the file doing the comparing: under Option Compare Text, as in this
        ''' file, they match, and under Option Compare Binary they do not.
        ''' </summary>
        Public Current_SAPband As String
        ''' <summary>
        ''' EI gets the same value, rating and band trio as SAP just above and in the same order.
        ''' Potential, Enhanced and every measure block repeat both trios in that order.
        ''' </summary>
        Public Current_EIvalue As Double
        Public Current_EIrating As Integer
        Public Current_EIband As String
        ''' <summary>
        ''' Current_CO2emissions is a field of its own. Nothing in the structure ties it to the sum
        ''' of CO2emissionsHeating, CO2emissionsWater, CO2emissionsCooling and CO2emissionsLighting,
        ''' so changing an end-use figure does not update it.
        ''' </summary>
        Public Current_CO2emissions As Double
        Public Current_EnergyCost As Double
        Public Current_PrimaryEnergy As Double
        ''' <summary>
        ''' Current holds fifteen fields: the six score fields, three totals, then the same three
        ''' totals in M2 form and then in D form.
        ''' </summary>
        Public Current_CO2emissionsM2 As Double
        Public Current_EnergyCostM2 As Double
        Public Current_PrimaryEnergyM2 As Double
        Public Current_CO2emissionsD As Double
        Public Current_EnergyCostD As Double
        Public Current_PrimaryEnergyD As Double
        ' Potential Scores

        Public Potential_SAPvalue As Double
        ''' <summary>
        ''' Potential opens with the same six score fields as Current, so the SAP and EI fields line
        ''' up name for name across the Current_, Potential_ and Enhanced_ prefixes.
        ''' </summary>
        Public Potential_SAPrating As Integer
        Public Potential_SAPband As String
        Public Potential_EIvalue As Double
        Public Potential_EIrating As Integer
        Public Potential_EIband As String
        ''' <summary>
        ''' Potential_CO2emissions and Potential_CO2reduction are separate fields. Nothing here
        ''' derives the reduction from Current_CO2emissions and this value, so each must be set by
        ''' the code that fills the structure.
        ''' </summary>
        Public Potential_CO2emissions As Double
        ''' <summary>
        ''' Current has no reduction, change or saving fields. These appear only for Potential,
        ''' Enhanced and each measure, each in plain, M2 and D form.
        ''' </summary>
        Public Potential_CO2reduction As Double
        ''' <summary>
        ''' SAPchange and EIchange are Double, although the ratings beside them are Integer, so a
        ''' change can hold a fractional amount. The structure fixes no sign. The sign is whatever
        ''' the assigning code stores.
        ''' </summary>
        Public Potential_SAPchange As Double
        Public Potential_EIchange As Double
        Public Potential_EnergyCost As Double
        ''' <summary>
        ''' Each saving sits after the total it belongs beside: CO2reduction after CO2emissions,
        ''' CostSaving after EnergyCost, and PEreduction after PrimaryEnergy. SAPchange and EIchange
        ''' sit between the first pair and the second.
        ''' </summary>
        Public Potential_CostSaving As Double
        Public Potential_PrimaryEnergy As Double
        Public Potential_PEreduction As Double
        ''' <summary>
        ''' The six M2 fields list the totals first and then the reductions, in the order
        ''' CO2reductionM2, CostSavingM2, PEreductionM2. The measure blocks order these as
        ''' CO2reductionM2, PEreductionM2, CostSavingM2, so mapping by position between Potential
        ''' and a measure swaps cost saving with PEreduction.
        ''' </summary>
        Public Potential_CO2emissionsM2 As Double
        Public Potential_EnergyCostM2 As Double
        Public Potential_PrimaryEnergyM2 As Double
        Public Potential_CO2reductionM2 As Double
        Public Potential_CostSavingM2 As Double
        Public Potential_PEreductionM2 As Double
        ''' <summary>
        ''' The D group follows the same order as the M2 group above it: totals, then CO2reductionD,
        ''' CostSavingD and PEreductionD. The measure blocks again put PEreductionD before
        ''' CostSavingD.
        ''' </summary>
        Public Potential_CO2emissionsD As Double
        Public Potential_EnergyCostD As Double
        Public Potential_PrimaryEnergyD As Double
        Public Potential_CO2reductionD As Double
        Public Potential_CostSavingD As Double
        Public Potential_PEreductionD As Double
        ' Enhanced Scores

        Public Enhanced_SAPvalue As Double
        ''' <summary>
        ''' Enhanced has the same 26 fields as Potential in the same order. Code that fills one can
        ''' serve for the other by changing the prefix alone.
        ''' </summary>
        Public Enhanced_SAPrating As Integer
        Public Enhanced_SAPband As String
        Public Enhanced_EIvalue As Double
        Public Enhanced_EIrating As Integer
        Public Enhanced_EIband As String
        Public Enhanced_CO2emissions As Double
        Public Enhanced_CO2reduction As Double
        Public Enhanced_SAPchange As Double
        Public Enhanced_EIchange As Double
        Public Enhanced_EnergyCost As Double
        Public Enhanced_CostSaving As Double
        Public Enhanced_PrimaryEnergy As Double
        Public Enhanced_PEreduction As Double
        Public Enhanced_CO2emissionsM2 As Double
        Public Enhanced_EnergyCostM2 As Double
        Public Enhanced_PrimaryEnergyM2 As Double
        Public Enhanced_CO2reductionM2 As Double
        Public Enhanced_CostSavingM2 As Double
        Public Enhanced_PEreductionM2 As Double
        Public Enhanced_CO2emissionsD As Double
        Public Enhanced_EnergyCostD As Double
        Public Enhanced_PrimaryEnergyD As Double
        Public Enhanced_CO2reductionD As Double
        Public Enhanced_CostSavingD As Double
        Public Enhanced_PEreductionD As Double

        ' Individual Measure Scores

        Public A_AffectedCount As Integer
        ''' <summary>
        ''' Each of the 22 measures A to V has a block of the same 32 fields in the same order,
        ''' starting here with A, which makes 22 × 32 = 704 per-measure fields. A field added for
        ''' one measure needs the same name, with its own letter prefix, in all 22 blocks to keep
        ''' them alike.
        ''' </summary>
        Public A_SelectedCount As Integer
        ''' <summary>
        ''' Each measure block opens with four fields found in no other block: two Integer counts
        ''' and two Strings of codes. They come before its scores.
        ''' </summary>
        Public A_AffectedPropertyCodes As String
        Public A_SelectedPropertyCodes As String
        ''' <summary>
        ''' From A_SAPvalue onward, the measure block holds the same six score fields as Potential
        ''' and Enhanced, followed by its own totals.
        ''' </summary>
        Public A_SAPvalue As Double
        Public A_SAPrating As Integer
        Public A_SAPband As String
        Public A_EIvalue As Double
        Public A_EIrating As Integer
        Public A_EIband As String
        Public A_CO2emissions As Double
        Public A_EnergyCost As Double
        ''' <summary>
        ''' IndicativeCost and Payback appear only in the measure blocks; Potential and Enhanced
        ''' have neither. Both are Double and start at 0.0.
        ''' </summary>
        Public A_IndicativeCost As Double
        Public A_Payback As Double
        Public A_PrimaryEnergy As Double
        Public A_CO2emissionsM2 As Double
        Public A_EnergyCostM2 As Double
        Public A_PrimaryEnergyM2 As Double
        ''' <summary>
        ''' In the measure blocks, the change and reduction fields follow the M2 totals. Potential
        ''' and Enhanced place them among the plain totals instead, so the same names sit at
        ''' different positions in the two kinds of block.
        ''' </summary>
        Public A_SAPchange As Double
        Public A_EIchange As Double
        Public A_CO2reduction As Double
        Public A_PEreduction As Double
        Public A_CostSaving As Double
        ''' <summary>
        ''' The last two M2 reductions here run PEreduction then CostSaving, the reverse of
        ''' Potential and Enhanced, so fields must be matched by name, not by position.
        ''' </summary>
        Public A_CO2reductionM2 As Double
        Public A_PEreductionM2 As Double
        Public A_CostSavingM2 As Double
        Public A_CO2emissionsD As Double
        Public A_EnergyCostD As Double
        Public A_PrimaryEnergyD As Double
        Public A_CO2reductionD As Double
        Public A_PEreductionD As Double
        Public A_CostSavingD As Double
        ''' <summary>
        ''' B's block starts here and repeats A's 32 fields in A's order. It is the block for
        ''' B_Index, which is 1.
        ''' </summary>
        Public B_AffectedCount As Integer
        Public B_SelectedCount As Integer
        Public B_AffectedPropertyCodes As String
        Public B_SelectedPropertyCodes As String
        Public B_SAPvalue As Double
        Public B_SAPrating As Integer
        Public B_SAPband As String
        Public B_EIvalue As Double
        Public B_EIrating As Integer
        Public B_EIband As String
        Public B_CO2emissions As Double
        Public B_EnergyCost As Double
        Public B_IndicativeCost As Double
        Public B_Payback As Double
        Public B_PrimaryEnergy As Double
        Public B_CO2emissionsM2 As Double
        Public B_EnergyCostM2 As Double
        Public B_PrimaryEnergyM2 As Double
        Public B_SAPchange As Double
        Public B_EIchange As Double
        Public B_CO2reduction As Double
        Public B_PEreduction As Double
        Public B_CostSaving As Double
        Public B_CO2reductionM2 As Double
        Public B_PEreductionM2 As Double
        Public B_CostSavingM2 As Double
        Public B_CO2emissionsD As Double
        Public B_EnergyCostD As Double
        Public B_PrimaryEnergyD As Double
        Public B_CO2reductionD As Double
        Public B_PEreductionD As Double
        Public B_CostSavingD As Double
        Public C_AffectedCount As Integer
        Public C_SelectedCount As Integer
        Public C_AffectedPropertyCodes As String
        Public C_SelectedPropertyCodes As String
        Public C_SAPvalue As Double
        Public C_SAPrating As Integer
        Public C_SAPband As String
        Public C_EIvalue As Double
        Public C_EIrating As Integer
        Public C_EIband As String
        Public C_CO2emissions As Double
        Public C_EnergyCost As Double
        Public C_IndicativeCost As Double
        Public C_Payback As Double
        Public C_PrimaryEnergy As Double
        Public C_CO2emissionsM2 As Double
        Public C_EnergyCostM2 As Double
        Public C_PrimaryEnergyM2 As Double
        Public C_SAPchange As Double
        Public C_EIchange As Double
        Public C_CO2reduction As Double
        Public C_PEreduction As Double
        Public C_CostSaving As Double
        Public C_CO2reductionM2 As Double
        Public C_PEreductionM2 As Double
        Public C_CostSavingM2 As Double
        Public C_CO2emissionsD As Double
        Public C_EnergyCostD As Double
        Public C_PrimaryEnergyD As Double
        Public C_CO2reductionD As Double
        Public C_PEreductionD As Double
        Public C_CostSavingD As Double
        Public D_AffectedCount As Integer
        Public D_SelectedCount As Integer
        Public D_AffectedPropertyCodes As String
        Public D_SelectedPropertyCodes As String
        Public D_SAPvalue As Double
        Public D_SAPrating As Integer
        Public D_SAPband As String
        Public D_EIvalue As Double
        Public D_EIrating As Integer
        Public D_EIband As String
        Public D_CO2emissions As Double
        Public D_EnergyCost As Double
        Public D_IndicativeCost As Double
        Public D_Payback As Double
        Public D_PrimaryEnergy As Double
        Public D_CO2emissionsM2 As Double
        Public D_EnergyCostM2 As Double
        Public D_PrimaryEnergyM2 As Double
        Public D_SAPchange As Double
        Public D_EIchange As Double
        Public D_CO2reduction As Double
        Public D_PEreduction As Double
        Public D_CostSaving As Double
        Public D_CO2reductionM2 As Double
        Public D_PEreductionM2 As Double
        Public D_CostSavingM2 As Double
        Public D_CO2emissionsD As Double
        Public D_EnergyCostD As Double
        Public D_PrimaryEnergyD As Double
        Public D_CO2reductionD As Double
        Public D_PEreductionD As Double
        Public D_CostSavingD As Double
        ''' <summary>
        ''' E, at index 4, is the fifth block. Each block from B to V starts with its AffectedCount
        ''' directly after the previous block's CostSavingD, with nothing between them.
        ''' </summary>
        Public E_AffectedCount As Integer
        Public E_SelectedCount As Integer
        Public E_AffectedPropertyCodes As String
        Public E_SelectedPropertyCodes As String
        Public E_SAPvalue As Double
        Public E_SAPrating As Integer
        Public E_SAPband As String
        Public E_EIvalue As Double
        Public E_EIrating As Integer
        Public E_EIband As String
        Public E_CO2emissions As Double
        Public E_EnergyCost As Double
        Public E_IndicativeCost As Double
        Public E_Payback As Double
        Public E_PrimaryEnergy As Double
        Public E_CO2emissionsM2 As Double
        Public E_EnergyCostM2 As Double
        Public E_PrimaryEnergyM2 As Double
        Public E_SAPchange As Double
        Public E_EIchange As Double
        Public E_CO2reduction As Double
        Public E_PEreduction As Double
        Public E_CostSaving As Double
        Public E_CO2reductionM2 As Double
        Public E_PEreductionM2 As Double
        Public E_CostSavingM2 As Double
        Public E_CO2emissionsD As Double
        Public E_EnergyCostD As Double
        Public E_PrimaryEnergyD As Double
        Public E_CO2reductionD As Double
        Public E_PEreductionD As Double
        Public E_CostSavingD As Double
        Public F_AffectedCount As Integer
        Public F_SelectedCount As Integer
        Public F_AffectedPropertyCodes As String
        Public F_SelectedPropertyCodes As String
        Public F_SAPvalue As Double
        Public F_SAPrating As Integer
        Public F_SAPband As String
        Public F_EIvalue As Double
        Public F_EIrating As Integer
        Public F_EIband As String
        Public F_CO2emissions As Double
        Public F_EnergyCost As Double
        Public F_IndicativeCost As Double
        Public F_Payback As Double
        Public F_PrimaryEnergy As Double
        Public F_CO2emissionsM2 As Double
        Public F_EnergyCostM2 As Double
        Public F_PrimaryEnergyM2 As Double
        Public F_SAPchange As Double
        Public F_EIchange As Double
        Public F_CO2reduction As Double
        Public F_PEreduction As Double
        Public F_CostSaving As Double
        Public F_CO2reductionM2 As Double
        Public F_PEreductionM2 As Double
        Public F_CostSavingM2 As Double
        Public F_CO2emissionsD As Double
        Public F_EnergyCostD As Double
        Public F_PrimaryEnergyD As Double
        Public F_CO2reductionD As Double
        Public F_PEreductionD As Double
        Public F_CostSavingD As Double
        Public G_AffectedCount As Integer
        Public G_SelectedCount As Integer
        Public G_AffectedPropertyCodes As String
        Public G_SelectedPropertyCodes As String
        Public G_SAPvalue As Double
        Public G_SAPrating As Integer
        Public G_SAPband As String
        Public G_EIvalue As Double
        Public G_EIrating As Integer
        Public G_EIband As String
        Public G_CO2emissions As Double
        Public G_EnergyCost As Double
        Public G_IndicativeCost As Double
        Public G_Payback As Double
        Public G_PrimaryEnergy As Double
        Public G_CO2emissionsM2 As Double
        Public G_EnergyCostM2 As Double
        Public G_PrimaryEnergyM2 As Double
        Public G_SAPchange As Double
        Public G_EIchange As Double
        Public G_CO2reduction As Double
        Public G_PEreduction As Double
        Public G_CostSaving As Double
        Public G_CO2reductionM2 As Double
        Public G_PEreductionM2 As Double
        Public G_CostSavingM2 As Double
        Public G_CO2emissionsD As Double
        Public G_EnergyCostD As Double
        Public G_PrimaryEnergyD As Double
        Public G_CO2reductionD As Double
        Public G_PEreductionD As Double
        Public G_CostSavingD As Double
        Public H_AffectedCount As Integer
        Public H_SelectedCount As Integer
        Public H_AffectedPropertyCodes As String
        Public H_SelectedPropertyCodes As String
        Public H_SAPvalue As Double
        Public H_SAPrating As Integer
        Public H_SAPband As String
        Public H_EIvalue As Double
        Public H_EIrating As Integer
        Public H_EIband As String
        Public H_CO2emissions As Double
        Public H_EnergyCost As Double
        Public H_IndicativeCost As Double
        Public H_Payback As Double
        Public H_PrimaryEnergy As Double
        Public H_CO2emissionsM2 As Double
        Public H_EnergyCostM2 As Double
        Public H_PrimaryEnergyM2 As Double
        Public H_SAPchange As Double
        Public H_EIchange As Double
        Public H_CO2reduction As Double
        Public H_PEreduction As Double
        Public H_CostSaving As Double
        Public H_CO2reductionM2 As Double
        Public H_PEreductionM2 As Double
        Public H_CostSavingM2 As Double
        Public H_CO2emissionsD As Double
        Public H_EnergyCostD As Double
        Public H_PrimaryEnergyD As Double
        Public H_CO2reductionD As Double
        Public H_PEreductionD As Double
        Public H_CostSavingD As Double
        Public I_AffectedCount As Integer
        Public I_SelectedCount As Integer
        Public I_AffectedPropertyCodes As String
        Public I_SelectedPropertyCodes As String
        Public I_SAPvalue As Double
        Public I_SAPrating As Integer
        Public I_SAPband As String
        Public I_EIvalue As Double
        Public I_EIrating As Integer
        Public I_EIband As String
        Public I_CO2emissions As Double
        Public I_EnergyCost As Double
        Public I_IndicativeCost As Double
        Public I_Payback As Double
        Public I_PrimaryEnergy As Double
        Public I_CO2emissionsM2 As Double
        Public I_EnergyCostM2 As Double
        Public I_PrimaryEnergyM2 As Double
        Public I_SAPchange As Double
        Public I_EIchange As Double
        Public I_CO2reduction As Double
        Public I_PEreduction As Double
        Public I_CostSaving As Double
        Public I_CO2reductionM2 As Double
        Public I_PEreductionM2 As Double
        Public I_CostSavingM2 As Double
        Public I_CO2emissionsD As Double
        Public I_EnergyCostD As Double
        Public I_PrimaryEnergyD As Double
        Public I_CO2reductionD As Double
        Public I_PEreductionD As Double
        Public I_CostSavingD As Double
        Public J_AffectedCount As Integer
        Public J_SelectedCount As Integer
        Public J_AffectedPropertyCodes As String
        Public J_SelectedPropertyCodes As String
        Public J_SAPvalue As Double
        Public J_SAPrating As Integer
        Public J_SAPband As String
        Public J_EIvalue As Double
        Public J_EIrating As Integer
        Public J_EIband As String
        Public J_CO2emissions As Double
        Public J_EnergyCost As Double
        Public J_IndicativeCost As Double
        Public J_Payback As Double
        Public J_PrimaryEnergy As Double
        Public J_CO2emissionsM2 As Double
        Public J_EnergyCostM2 As Double
        Public J_PrimaryEnergyM2 As Double
        Public J_SAPchange As Double
        Public J_EIchange As Double
        Public J_CO2reduction As Double
        Public J_PEreduction As Double
        Public J_CostSaving As Double
        Public J_CO2reductionM2 As Double
        Public J_PEreductionM2 As Double
        Public J_CostSavingM2 As Double
        Public J_CO2emissionsD As Double
        Public J_EnergyCostD As Double
        Public J_PrimaryEnergyD As Double
        Public J_CO2reductionD As Double
        Public J_PEreductionD As Double
        Public J_CostSavingD As Double
        ''' <summary>
        ''' K's block belongs to index 10. After a new per-measure field is added, a search for its
        ''' suffix should find 22 declarations, one for each letter from A to V.
        ''' </summary>
        Public K_AffectedCount As Integer
        Public K_SelectedCount As Integer
        Public K_AffectedPropertyCodes As String
        Public K_SelectedPropertyCodes As String
        Public K_SAPvalue As Double
        Public K_SAPrating As Integer
        Public K_SAPband As String
        Public K_EIvalue As Double
        Public K_EIrating As Integer
        Public K_EIband As String
        Public K_CO2emissions As Double
        Public K_EnergyCost As Double
        Public K_IndicativeCost As Double
        Public K_Payback As Double
        Public K_PrimaryEnergy As Double
        Public K_CO2emissionsM2 As Double
        Public K_EnergyCostM2 As Double
        Public K_PrimaryEnergyM2 As Double
        Public K_SAPchange As Double
        Public K_EIchange As Double
        Public K_CO2reduction As Double
        Public K_PEreduction As Double
        Public K_CostSaving As Double
        Public K_CO2reductionM2 As Double
        Public K_PEreductionM2 As Double
        Public K_CostSavingM2 As Double
        Public K_CO2emissionsD As Double
        Public K_EnergyCostD As Double
        Public K_PrimaryEnergyD As Double
        Public K_CO2reductionD As Double
        Public K_PEreductionD As Double
        Public K_CostSavingD As Double
        Public L_AffectedCount As Integer
        Public L_SelectedCount As Integer
        Public L_AffectedPropertyCodes As String
        Public L_SelectedPropertyCodes As String
        Public L_SAPvalue As Double
        Public L_SAPrating As Integer
        Public L_SAPband As String
        Public L_EIvalue As Double
        Public L_EIrating As Integer
        Public L_EIband As String
        Public L_CO2emissions As Double
        Public L_EnergyCost As Double
        Public L_IndicativeCost As Double
        Public L_Payback As Double
        Public L_PrimaryEnergy As Double
        Public L_CO2emissionsM2 As Double
        Public L_EnergyCostM2 As Double
        Public L_PrimaryEnergyM2 As Double
        Public L_SAPchange As Double
        Public L_EIchange As Double
        Public L_CO2reduction As Double
        Public L_PEreduction As Double
        Public L_CostSaving As Double
        Public L_CO2reductionM2 As Double
        Public L_PEreductionM2 As Double
        Public L_CostSavingM2 As Double
        Public L_CO2emissionsD As Double
        Public L_EnergyCostD As Double
        Public L_PrimaryEnergyD As Double
        Public L_CO2reductionD As Double
        Public L_PEreductionD As Double
        Public L_CostSavingD As Double
        Public M_AffectedCount As Integer
        Public M_SelectedCount As Integer
        Public M_AffectedPropertyCodes As String
        Public M_SelectedPropertyCodes As String
        Public M_SAPvalue As Double
        Public M_SAPrating As Integer
        Public M_SAPband As String
        Public M_EIvalue As Double
        Public M_EIrating As Integer
        Public M_EIband As String
        Public M_CO2emissions As Double
        Public M_EnergyCost As Double
        Public M_IndicativeCost As Double
        Public M_Payback As Double
        Public M_PrimaryEnergy As Double
        Public M_CO2emissionsM2 As Double
        Public M_EnergyCostM2 As Double
        Public M_PrimaryEnergyM2 As Double
        Public M_SAPchange As Double
        Public M_EIchange As Double
        Public M_CO2reduction As Double
        Public M_PEreduction As Double
        Public M_CostSaving As Double
        Public M_CO2reductionM2 As Double
        Public M_PEreductionM2 As Double
        Public M_CostSavingM2 As Double
        Public M_CO2emissionsD As Double
        Public M_EnergyCostD As Double
        Public M_PrimaryEnergyD As Double
        Public M_CO2reductionD As Double
        Public M_PEreductionD As Double
        Public M_CostSavingD As Double
        Public N_AffectedCount As Integer
        Public N_SelectedCount As Integer
        Public N_AffectedPropertyCodes As String
        Public N_SelectedPropertyCodes As String
        Public N_SAPvalue As Double
        Public N_SAPrating As Integer
        Public N_SAPband As String
        Public N_EIvalue As Double
        Public N_EIrating As Integer
        Public N_EIband As String
        Public N_CO2emissions As Double
        Public N_EnergyCost As Double
        Public N_IndicativeCost As Double
        Public N_Payback As Double
        Public N_PrimaryEnergy As Double
        Public N_CO2emissionsM2 As Double
        Public N_EnergyCostM2 As Double
        Public N_PrimaryEnergyM2 As Double
        Public N_SAPchange As Double
        Public N_EIchange As Double
        Public N_CO2reduction As Double
        Public N_PEreduction As Double
        Public N_CostSaving As Double
        Public N_CO2reductionM2 As Double
        Public N_PEreductionM2 As Double
        Public N_CostSavingM2 As Double
        Public N_CO2emissionsD As Double
        Public N_EnergyCostD As Double
        Public N_PrimaryEnergyD As Double
        Public N_CO2reductionD As Double
        Public N_PEreductionD As Double
        Public N_CostSavingD As Double
        Public O_AffectedCount As Integer
        Public O_SelectedCount As Integer
        Public O_AffectedPropertyCodes As String
        Public O_SelectedPropertyCodes As String
        Public O_SAPvalue As Double
        Public O_SAPrating As Integer
        Public O_SAPband As String
        Public O_EIvalue As Double
        Public O_EIrating As Integer
        Public O_EIband As String
        Public O_CO2emissions As Double
        Public O_EnergyCost As Double
        Public O_IndicativeCost As Double
        Public O_Payback As Double
        Public O_PrimaryEnergy As Double
        Public O_CO2emissionsM2 As Double
        Public O_EnergyCostM2 As Double
        Public O_PrimaryEnergyM2 As Double
        Public O_SAPchange As Double
        Public O_EIchange As Double
        Public O_CO2reduction As Double
        Public O_PEreduction As Double
        Public O_CostSaving As Double
        Public O_CO2reductionM2 As Double
        Public O_PEreductionM2 As Double
        Public O_CostSavingM2 As Double
        Public O_CO2emissionsD As Double
        Public O_EnergyCostD As Double
        Public O_PrimaryEnergyD As Double
        Public O_CO2reductionD As Double
        Public O_PEreductionD As Double
        Public O_CostSavingD As Double
        Public P_AffectedCount As Integer
        Public P_SelectedCount As Integer
        Public P_AffectedPropertyCodes As String
        Public P_SelectedPropertyCodes As String
        Public P_SAPvalue As Double
        Public P_SAPrating As Integer
        Public P_SAPband As String
        Public P_EIvalue As Double
        Public P_EIrating As Integer
        Public P_EIband As String
        Public P_CO2emissions As Double
        Public P_EnergyCost As Double
        Public P_IndicativeCost As Double
        Public P_Payback As Double
        Public P_PrimaryEnergy As Double
        Public P_CO2emissionsM2 As Double
        Public P_EnergyCostM2 As Double
        Public P_PrimaryEnergyM2 As Double
        Public P_SAPchange As Double
        Public P_EIchange As Double
        Public P_CO2reduction As Double
        Public P_PEreduction As Double
        Public P_CostSaving As Double
        Public P_CO2reductionM2 As Double
        Public P_PEreductionM2 As Double
        Public P_CostSavingM2 As Double
        Public P_CO2emissionsD As Double
        Public P_EnergyCostD As Double
        Public P_PrimaryEnergyD As Double
        Public P_CO2reductionD As Double
        Public P_PEreductionD As Double
        Public P_CostSavingD As Double
        Public Q_AffectedCount As Integer
        Public Q_SelectedCount As Integer
        Public Q_AffectedPropertyCodes As String
        Public Q_SelectedPropertyCodes As String
        Public Q_SAPvalue As Double
        Public Q_SAPrating As Integer
        Public Q_SAPband As String
        Public Q_EIvalue As Double
        Public Q_EIrating As Integer
        Public Q_EIband As String
        Public Q_CO2emissions As Double
        Public Q_EnergyCost As Double
        Public Q_IndicativeCost As Double
        Public Q_Payback As Double
        Public Q_PrimaryEnergy As Double
        Public Q_CO2emissionsM2 As Double
        Public Q_EnergyCostM2 As Double
        Public Q_PrimaryEnergyM2 As Double
        Public Q_SAPchange As Double
        Public Q_EIchange As Double
        Public Q_CO2reduction As Double
        Public Q_PEreduction As Double
        Public Q_CostSaving As Double
        Public Q_CO2reductionM2 As Double
        Public Q_PEreductionM2 As Double
        Public Q_CostSavingM2 As Double
        Public Q_CO2emissionsD As Double
        Public Q_EnergyCostD As Double
        Public Q_PrimaryEnergyD As Double
        Public Q_CO2reductionD As Double
        Public Q_PEreductionD As Double
        Public Q_CostSavingD As Double
        Public R_AffectedCount As Integer
        Public R_SelectedCount As Integer
        Public R_AffectedPropertyCodes As String
        Public R_SelectedPropertyCodes As String
        Public R_SAPvalue As Double
        Public R_SAPrating As Integer
        Public R_SAPband As String
        Public R_EIvalue As Double
        Public R_EIrating As Integer
        Public R_EIband As String
        Public R_CO2emissions As Double
        Public R_EnergyCost As Double
        Public R_IndicativeCost As Double
        Public R_Payback As Double
        Public R_PrimaryEnergy As Double
        Public R_CO2emissionsM2 As Double
        Public R_EnergyCostM2 As Double
        Public R_PrimaryEnergyM2 As Double
        Public R_SAPchange As Double
        Public R_EIchange As Double
        Public R_CO2reduction As Double
        Public R_PEreduction As Double
        Public R_CostSaving As Double
        Public R_CO2reductionM2 As Double
        Public R_PEreductionM2 As Double
        Public R_CostSavingM2 As Double
        Public R_CO2emissionsD As Double
        Public R_EnergyCostD As Double
        Public R_PrimaryEnergyD As Double
        Public R_CO2reductionD As Double
        Public R_PEreductionD As Double
        Public R_CostSavingD As Double
        Public S_AffectedCount As Integer
        Public S_SelectedCount As Integer
        Public S_AffectedPropertyCodes As String
        Public S_SelectedPropertyCodes As String
        Public S_SAPvalue As Double
        Public S_SAPrating As Integer
        Public S_SAPband As String
        Public S_EIvalue As Double
        Public S_EIrating As Integer
        Public S_EIband As String
        Public S_CO2emissions As Double
        Public S_EnergyCost As Double
        Public S_IndicativeCost As Double
        Public S_Payback As Double
        Public S_PrimaryEnergy As Double
        Public S_CO2emissionsM2 As Double
        Public S_EnergyCostM2 As Double
        Public S_PrimaryEnergyM2 As Double
        Public S_SAPchange As Double
        Public S_EIchange As Double
        Public S_CO2reduction As Double
        Public S_PEreduction As Double
        Public S_CostSaving As Double
        Public S_CO2reductionM2 As Double
        Public S_PEreductionM2 As Double
        Public S_CostSavingM2 As Double
        Public S_CO2emissionsD As Double
        Public S_EnergyCostD As Double
        Public S_PrimaryEnergyD As Double
        Public S_CO2reductionD As Double
        Public S_PEreductionD As Double
        Public S_CostSavingD As Double
        Public T_AffectedCount As Integer
        Public T_SelectedCount As Integer
        Public T_AffectedPropertyCodes As String
        Public T_SelectedPropertyCodes As String
        Public T_SAPvalue As Double
        Public T_SAPrating As Integer
        Public T_SAPband As String
        Public T_EIvalue As Double
        Public T_EIrating As Integer
        Public T_EIband As String
        Public T_CO2emissions As Double
        Public T_EnergyCost As Double
        Public T_IndicativeCost As Double
        Public T_Payback As Double
        Public T_PrimaryEnergy As Double
        Public T_CO2emissionsM2 As Double
        Public T_EnergyCostM2 As Double
        Public T_PrimaryEnergyM2 As Double
        Public T_SAPchange As Double
        Public T_EIchange As Double
        Public T_CO2reduction As Double
        Public T_PEreduction As Double
        Public T_CostSaving As Double
        Public T_CO2reductionM2 As Double
        Public T_PEreductionM2 As Double
        Public T_CostSavingM2 As Double
        Public T_CO2emissionsD As Double
        Public T_EnergyCostD As Double
        Public T_PrimaryEnergyD As Double
        Public T_CO2reductionD As Double
        Public T_PEreductionD As Double
        Public T_CostSavingD As Double
        Public U_AffectedCount As Integer
        Public U_SelectedCount As Integer
        Public U_AffectedPropertyCodes As String
        Public U_SelectedPropertyCodes As String
        Public U_SAPvalue As Double
        Public U_SAPrating As Integer
        Public U_SAPband As String
        Public U_EIvalue As Double
        Public U_EIrating As Integer
        Public U_EIband As String
        Public U_CO2emissions As Double
        Public U_EnergyCost As Double
        Public U_IndicativeCost As Double
        Public U_Payback As Double
        Public U_PrimaryEnergy As Double
        Public U_CO2emissionsM2 As Double
        Public U_EnergyCostM2 As Double
        Public U_PrimaryEnergyM2 As Double
        Public U_SAPchange As Double
        Public U_EIchange As Double
        Public U_CO2reduction As Double
        Public U_PEreduction As Double
        Public U_CostSaving As Double
        Public U_CO2reductionM2 As Double
        Public U_PEreductionM2 As Double
        Public U_CostSavingM2 As Double
        Public U_CO2emissionsD As Double
        Public U_EnergyCostD As Double
        Public U_PrimaryEnergyD As Double
        Public U_CO2reductionD As Double
        Public U_PEreductionD As Double
        Public U_CostSavingD As Double
        ''' <summary>
        ''' V is the last block, at index 21, the same number held by V_Index and NoOfImprovements.
        ''' </summary>
        Public V_AffectedCount As Integer
        Public V_SelectedCount As Integer
        Public V_AffectedPropertyCodes As String
        Public V_SelectedPropertyCodes As String
        Public V_SAPvalue As Double
        Public V_SAPrating As Integer
        Public V_SAPband As String
        Public V_EIvalue As Double
        Public V_EIrating As Integer
        Public V_EIband As String
        Public V_CO2emissions As Double
        Public V_EnergyCost As Double
        Public V_IndicativeCost As Double
        Public V_Payback As Double
        Public V_PrimaryEnergy As Double
        Public V_CO2emissionsM2 As Double
        Public V_EnergyCostM2 As Double
        Public V_PrimaryEnergyM2 As Double
        Public V_SAPchange As Double
        Public V_EIchange As Double
        Public V_CO2reduction As Double
        Public V_PEreduction As Double
        Public V_CostSaving As Double
        Public V_CO2reductionM2 As Double
        Public V_PEreductionM2 As Double
        Public V_CostSavingM2 As Double
        Public V_CO2emissionsD As Double
        Public V_EnergyCostD As Double
        Public V_PrimaryEnergyD As Double
        Public V_CO2reductionD As Double
        Public V_PEreductionD As Double
        ''' <summary>
        ''' V_CostSavingD is the last of the 704 per-measure fields. A field declared after this
        ''' point belongs to no letter block.
        ''' </summary>
        Public V_CostSavingD As Double

        ''' <summary>
        ''' A variable declared with Dim and no New skips this constructor, so Init never runs for
        ''' it. Such a structure still exists, with every number at zero, every string at Nothing
        ''' and DatasetDate at Date.MinValue, but whatever Init would set up is absent.
        ''' </summary>
        Public Sub New(ByVal fUseTotalDwellingsSelected As Boolean)
            ' Init is called on this instance with the flag exactly as given. Before it runs,
            ' every field already holds its default, so anything Init reads from the structure
            ' sees zeros, Nothing and Date.MinValue. New sCarbonInHomes_Results() with no argument
            ' uses the built-in parameterless constructor, which does not run Init either.
            Init(fUseTotalDwellingsSelected)
        End Sub
    End Structure

End Class
