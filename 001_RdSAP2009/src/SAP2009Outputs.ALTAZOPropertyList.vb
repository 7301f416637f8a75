' Loads one row of carbon-in-homes results into a results record and prints a property list for
' one improvement onto the PDF report. The loader reads fixed columns for the current, potential
' and enhanced states, then repeats one set of columns per improvement, naming each by a letter
' prefix. The list printer takes pipe-separated property code strings, looks up each affected
' property's row, builds a one-line address and marks the property as selected when its code is
' also in the selected list. Option Compare Text makes every string equality test here
' case-insensitive, including the code matching in FindPropertyCodeIndex.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Math

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations


#Region "Carbon in Homes xml Load Routine"


    Private Sub CarbonInHomes_Results_Load(ByVal dr As SqlDataReader, ByRef objALTAZO As sCarbonInHomes_Results)

        ' Maps improvement index to column prefix, from 0 to "A" through 21 to "V", so
        ' NoOfImprovements must not exceed 21 or the loop indexes past the array.
        Dim strAlpha() As String = New String(21) {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"}
        Dim iIndex As Integer

        with objALTAZO
            .ProjectCode = Convert.ToInt16(dr("ProjectCode"))
            .DatasetType = Convert.ToString(dr("DatasetType"))
            .DatasetName = Convert.tostring(dr("DatasetName"))
            .DatasetDate = Convert.todatetime(dr("DatasetDate"))
            .TotalCount = convert.ToInt16(dr("TotalCount"))
            .TotalPropertyCodes = Convert.ToString(dr("TotalPropertyCodes"))
            .ErrorCount = Convert.ToInt16(dr("ErrorCount"))
            .ErrorPropertyCodes = Convert.ToString(dr("ErrorPropertyCodes"))
            
            .Current_CO2emissions = convert.ToDouble(dr("Current_CO2emissions"))
            .Current_EnergyCost = convert.ToDouble(dr("Current_EnergyCost"))
            .Current_SAPvalue = Convert.todouble(dr("Current_SAPvalue"))

            .Current_SAPrating = convert.ToInt16(dr("Current_SAPrating"))
            .Current_SAPband = Convert.ToString(dr("Current_SAPband"))
            
            .Current_EIvalue = Convert.todouble(dr("Current_EIvalue"))
            .Current_EIrating = convert.ToInt16(dr("Current_EIrating"))
            .Current_EIband = convert.ToString(dr("Current_EIband"))

            .Current_PrimaryEnergy = convert.ToDouble(dr("Current_PrimaryEnergy"))

            .Current_CO2emissionsM2 = Convert.todouble(dr("Current_CO2emissionsM2"))
            .Current_EnergyCostM2 = Convert.todouble(dr("Current_EnergyCostM2"))
            .Current_PrimaryEnergyM2 = Convert.todouble(dr("Current_PrimaryEnergyM2"))

            .Current_CO2emissionsD = Convert.todouble(dr("Current_CO2emissionsD"))
            .Current_EnergyCostD = convert.ToDouble(dr("Current_EnergyCostD"))
            .Current_PrimaryEnergyD = Convert.todouble(dr("Current_PrimaryEnergyD"))


            .Potential_CO2emissions = convert.ToDouble(dr("Potential_CO2emissions"))
            .Potential_CO2reduction = convert.ToDouble(dr("Potential_CO2reduction"))
            
            .Potential_EnergyCost = convert.ToDouble(dr("Potential_EnergyCost"))
            .Potential_CostSaving = convert.ToDouble(dr("Potential_CostSaving"))
            .Potential_SAPvalue = convert.ToDouble(dr("Potential_SAPvalue"))
            .Potential_SAPrating = convert.ToInt16(dr("Potential_SAPrating"))
            .Potential_SAPband = convert.toString(dr("Potential_SAPband"))
            .Potential_SAPchange = Convert.ToDouble(dr("Potential_SAPchange"))

            .Potential_EIvalue = convert.ToDouble(dr("Potential_EIvalue"))

            .Potential_EIrating = convert.ToInt16(dr("Potential_EIrating"))
            .Potential_EIband = convert.ToString(dr("Potential_EIband"))
            .Potential_EIchange = Convert.todouble(dr("Potential_EIchange"))

            .Potential_PrimaryEnergy = convert.ToDouble(dr("Potential_PrimaryEnergy"))

            .Potential_CO2emissionsM2 = Convert.toDouble(dr("Potential_CO2emissionsM2"))
            .Potential_EnergyCostM2 = Convert.toDouble(dr("Potential_EnergyCostM2"))
            .Potential_PrimaryEnergyM2 = Convert.ToDouble(dr("Potential_PrimaryEnergyM2"))
            .Potential_CO2reductionM2 = convert.ToDouble(dr("Potential_CO2reductionM2"))
            .Potential_CostSavingM2 = Convert.ToDouble(dr("Potential_CostSavingM2"))
            .Potential_PEreductionM2 = Convert.toDouble(dr("Potential_PEreductionM2"))

            .Potential_CO2emissionsD = Convert.todouble(dr("Potential_CO2emissionsD"))
            .Potential_EnergyCostD = Convert.todouble(dr("Potential_EnergyCostD"))
            .Potential_PrimaryEnergyD = Convert.todouble(dr("Potential_PrimaryEnergyD"))
            .Potential_CO2reductionD = Convert.todouble(dr("Potential_CO2reductionD"))
            .Potential_CostSavingD = Convert.todouble(dr("Potential_CostSavingD"))
            .Potential_PEreductionD = Convert.todouble(dr("Potential_PEreductionD"))


            .Enhanced_CO2emissions = Convert.todouble(dr("Enhanced_CO2emissions"))
            .Enhanced_CO2reduction = Convert.todouble(dr("Enhanced_CO2reduction"))
            .Enhanced_EnergyCost = Convert.todouble(dr("Enhanced_EnergyCost"))
            .Enhanced_CostSaving = Convert.todouble(dr("Enhanced_CostSaving"))
            .Enhanced_SAPvalue = Convert.todouble(dr("Enhanced_SAPvalue"))
            .Enhanced_SAPrating = Convert.ToInt16(dr("Enhanced_SAPrating"))
            .Enhanced_SAPband = Convert.ToString(dr("Enhanced_SAPband"))
            .Enhanced_SAPchange = Convert.todouble(dr("Enhanced_SAPchange"))

            .Enhanced_EIvalue = Convert.ToDouble(dr("Enhanced_EIvalue"))

            .Enhanced_EIrating = Convert.ToInt16(dr("Enhanced_EIrating"))
            .Enhanced_EIband = Convert.ToString(dr("Enhanced_EIband"))
            .Enhanced_EIchange = Convert.todouble(dr("Enhanced_EIchange"))
            .Enhanced_PrimaryEnergy = Convert.ToDouble(dr("Enhanced_PrimaryEnergy"))
            .Enhanced_CO2emissionsM2 = Convert.ToDouble(dr("Enhanced_CO2emissionsM2"))
            .Enhanced_EnergyCostM2 = Convert.todouble(dr("Enhanced_EnergyCostM2"))
            .Enhanced_PrimaryEnergyM2 = Convert.todouble(dr("Enhanced_PrimaryEnergyM2"))
            .Enhanced_CO2reductionM2 = Convert.todouble(dr("Enhanced_CO2reductionM2"))
            .Enhanced_CostSavingM2 = Convert.todouble(dr("Enhanced_CostSavingM2"))
            .Enhanced_PEreductionM2 = Convert.todouble(dr("Enhanced_PEreductionM2"))
            .Enhanced_CO2emissionsD = Convert.todouble(dr("Enhanced_CO2emissionsD"))
            .Enhanced_EnergyCostD = Convert.todouble(dr("Enhanced_EnergyCostD"))
            .Enhanced_PrimaryEnergyD = Convert.todouble(dr("Enhanced_PrimaryEnergyD"))
            .Enhanced_CO2reductionD = Convert.todouble(dr("Enhanced_CO2reductionD"))
            .Enhanced_CostSavingD = Convert.todouble(dr("Enhanced_CostSavingD"))
            .Enhanced_PEreductionD = Convert.todouble(dr("Enhanced_PEreductionD"))

            ' The bound is inclusive, so NoOfImprovements + 1 improvements are read. For example,
            ' iIndex 2 reads "C_AffectedCount", "C_SAPrating" and so on.
            For iIndex = 0 To sCarbonInHomes_Results.NoOfImprovements

                ' SelectedIndex is set first in each pass, before the unprefixed members are
                ' assigned for that index, so keep this assignment ahead of the others.
                .SelectedIndex = iIndex
                .AffectedCount = Convert.ToInt16(dr(strAlpha(iIndex) & "_AffectedCount"))
                .SelectedCount = Convert.ToInt16(dr(strAlpha(iIndex) & "_SelectedCount"))
                .AffectedPropertyCodes = Convert.ToString(dr(strAlpha(iIndex) & "_AffectedPropertyCodes"))
                .SelectedPropertyCodes = Convert.ToString(dr(strAlpha(iIndex) & "_SelectedPropertyCodes"))
                .CO2emissions = Convert.ToDouble(dr(strAlpha(iIndex) & "_CO2emissions"))
                .CO2reduction = Convert.ToDouble(dr(strAlpha(iIndex) & "_CO2reduction"))
                .EnergyCost = Convert.ToDouble(dr(strAlpha(iIndex) & "_EnergyCost"))
                .CostSaving = Convert.ToDouble(dr(strAlpha(iIndex) & "_CostSaving"))
                .SAPvalue = Convert.ToDouble(dr(strAlpha(iIndex) & "_SAPvalue"))
                .SAPrating = Convert.ToInt16(dr(strAlpha(iIndex) & "_SAPrating"))
                .SAPband = Convert.ToString(dr(strAlpha(iIndex) & "_SAPband"))
                .SAPchange = Convert.ToDouble(dr(strAlpha(iIndex) & "_SAPchange"))
                .EIvalue = Convert.ToDouble(dr(strAlpha(iIndex) & "_EIvalue"))
                .EIrating = Convert.ToInt16(dr(strAlpha(iIndex) & "_EIrating"))
                .EIband = Convert.ToString(dr(strAlpha(iIndex) & "_EIband"))
                .EIchange = Convert.ToDouble(dr(strAlpha(iIndex) & "_EIchange"))
                .IndicativeCost = Convert.ToDouble(dr(strAlpha(iIndex) & "_IndicativeCost"))
                .Payback = Convert.ToDouble(dr(strAlpha(iIndex) & "_Payback"))
                .PrimaryEnergy = Convert.ToDouble(dr(strAlpha(iIndex) & "_PrimaryEnergy"))
                .PEreduction = Convert.ToDouble(dr(strAlpha(iIndex) & "_PEreduction"))

                .CO2emissionsM2 = Convert.ToDouble(dr(strAlpha(iIndex) & "_CO2emissionsM2"))
                .EnergyCostM2 = Convert.ToDouble(dr(strAlpha(iIndex) & "_EnergyCostM2"))
                .PrimaryEnergyM2 = Convert.ToDouble(dr(strAlpha(iIndex) & "_PrimaryEnergyM2"))
                .CO2reductionM2 = Convert.ToDouble(dr(strAlpha(iIndex) & "_CO2reductionM2"))
                .CostSavingM2 = Convert.ToDouble(dr(strAlpha(iIndex) & "_CostSavingM2"))
                .PEreductionM2 = Convert.ToDouble(dr(strAlpha(iIndex) & "_PEreductionM2"))

                .CO2emissionsD = Convert.ToDouble(dr(strAlpha(iIndex) & "_CO2emissionsD"))
                .EnergyCostD = Convert.ToDouble(dr(strAlpha(iIndex) & "_EnergyCostD"))
                .PrimaryEnergyD = Convert.ToDouble(dr(strAlpha(iIndex) & "_PrimaryEnergyD"))
                .CO2reductionD = Convert.ToDouble(dr(strAlpha(iIndex) & "_CO2reductionD"))
                .CostSavingD = Convert.ToDouble(dr(strAlpha(iIndex) & "_CostSavingD"))
                .PEreductionD = Convert.ToDouble(dr(strAlpha(iIndex) & "_PEreductionD"))

            Next iIndex

        end with
        
    End Sub

#End Region

    ''' <summary>
    ''' Returns "(Y) " or "(N) ", with the trailing space included. IIf evaluates both arguments,
    ''' which does no harm here because both are constants.
    ''' </summary>
    Private Function FormatSelected(ByVal fSelected As Boolean) As String
        FormatSelected = "(" & IIf(fSelected, "Y", "N") & ") "

    End Function


    ''' <summary>
    ''' Does a linear search and returns the zero-based position of the first element equal to
    ''' strPropertyCode, or -1 when there is none. For example, searching {"12","7","30"} for "7"
    ''' returns 1, and an empty array returns -1. Matching is case-insensitive under Option Compare
    ''' Text. The array must not be Nothing, because For Each would throw.
    ''' </summary>
    Private Function FindPropertyCodeIndex(ByVal aPropertyCodes As String(), _
            ByVal strPropertyCode As String) As Integer
        Dim iResult As Integer = 0
        Dim strProperty As String

        For Each strProperty In aPropertyCodes
            If strProperty = strPropertyCode Then
                FindPropertyCodeIndex = iResult
                Exit Function
            Else
                iResult += 1
            End If
        Next

        FindPropertyCodeIndex = -1
            
    End Function


    ''' <summary>
    ''' Prints one report row per affected property that has a numeric code and a matching row in
    ''' "Surveys - Properties". It shows the UPRN, the joined address and, for selected properties,
    ''' "Yes" in column 10. Codes that do not parse, or that find no row, are skipped and print
    ''' nothing.
    ''' </summary>
    Private Sub SaveALTAZO_PropertyList(ByVal strAffectedPropertyCodes As String, _
                ByVal strSelectedPropertyCodes As String)

        Dim fSelected As Boolean
        Dim drPC As SqlDataReader = Nothing
        Dim strAddress As String
        Dim strUPRN As String
        Dim strPropertyCode As String
        Dim strTableList As String = Nothing
        Dim strFilterList As String
        Dim aAffectedPropertyCodes() As String
        Dim aSelectedPropertyCodes() As String = Nothing
        Dim lPropertyCode As Long
        Dim fValidCode As Boolean

        ' Each code is expected to end with "|", so the last character is dropped before
        ' splitting. For example, "12|7|30|" becomes {"12","7","30"}. The argument must be
        ' non-empty, because Left with a length of -1 throws.
        strAffectedPropertyCodes = Left(strAffectedPropertyCodes, Len(strAffectedPropertyCodes) - 1)
        aAffectedPropertyCodes = strAffectedPropertyCodes.Split("|"c)

        ' In VB, a string compared with Nothing counts as empty, so both Nothing and "" skip this
        ' block and leave aSelectedPropertyCodes as Nothing.
        If strSelectedPropertyCodes <> Nothing Then
            strSelectedPropertyCodes = Left(strSelectedPropertyCodes, Len(strSelectedPropertyCodes) - 1)
            aSelectedPropertyCodes = strSelectedPropertyCodes.Split("|"c)
        End If

        For Each strPropertyCode In aAffectedPropertyCodes

            strTableList = "Surveys - Properties"
            ' When parsing fails, lPropertyCode is 0. The filter is still built, but AndAlso stops
            ' before sqlOpenDR runs, so no query is made for that code.
            fValidCode = Long.TryParse(strPropertyCode, lPropertyCode)
            ' The filter is built from the parsed Long rather than from the raw text.
            strFilterList = "PropertyCode = " & CStr(lPropertyCode)

            If fValidCode AndAlso sqlOpenDR(drPC, strTableList, , strFilterList, , 0, 1) Then
                Try
                    ' UPRN and the first address line are read unconditionally. The later parts
                    ' are appended only when present.
                    strUPRN = NullToZLS(drPC("UPRN"), "")
                    strAddress = NullToZLS(drPC("Address1"), "")
                    ' Each optional part is added with a ", " separator only when it is neither
                    ' DBNull nor empty. IsDBNull is tested first so the emptiness test only sees
                    ' real values. For example, Address1 "1 Main Road", a null Address2, Town
                    ' "Townham" and PostCode "AB1" give "1 Main Road, Townham, AB1".
                    If Not IsDBNull(drPC("Address2")) AndAlso drPC("Address2") <> Nothing Then
                        strAddress &= ", " & drPC("Address2")
                    End If
                    If Not IsDBNull(drPC("Town")) AndAlso drPC("Town") <> Nothing Then
                        strAddress &= ", " & drPC("Town")
                    End If
                    If Not IsDBNull(drPC("County")) AndAlso drPC("County") <> Nothing Then
                        strAddress &= ", " & drPC("County")
                    End If
                    If Not IsDBNull(drPC("PostCode")) AndAlso drPC("PostCode") <> Nothing Then
                        strAddress &= ", " & drPC("PostCode")
                    End If

                    ' The selected flag is worked out while the reader is still open. Its guard
                    ' matches the one used when aSelectedPropertyCodes was filled, so the search
                    ' never gets a Nothing array.
                    If strSelectedPropertyCodes <> Nothing Then
                        fSelected = (FindPropertyCodeIndex(aSelectedPropertyCodes, strPropertyCode) >= 0)
                    Else
                        fSelected = False
                    End If
                Finally
                    ' The reader is closed even when a column read throws. Everything the drawing
                    ' below needs has already been copied into locals, so drawing happens after
                    ' the close.
                    sqlCloseDR(drPC)
                End Try

                'CarbonInHomes
                DrawString(strUPRN, aCol(1), CType(-1, XFontStyle), 8, False)

                ' Each printed property makes exactly one DrawStringY call, and it is the last
                ' draw of the row. For a selected property, that call is the "Yes" in column 10.
                ' Otherwise, it is the address itself.
                If fSelected Then
                    DrawString(strAddress, aCol(2), CType(-1, XFontStyle), 8, False)
                    DrawStringY("Yes", aCol(10), CType(-1, XFontStyle), 8, False)
                Else
                    DrawStringY(strAddress, aCol(2), CType(-1, XFontStyle), 8, False)
                End If

            End If

        Next


    End Sub

End Class
