' Builds comma-separated SQL text from a SAP2005Elements or SAP2005Estimates record, three ways
' for each record type. One builder gives "Column = value" pairs shaped like the assignment list
' of an SQL UPDATE. One gives a bare column-name list, and the third gives the matching value
' list; these last two both start with PropertyCode so they can serve as the column and VALUES
' lists of an INSERT. The names and values builders share no state, so they line up only because
' both hard-code the same columns in the same order. Element values go through sqlText before
' being joined, while PropertyCode and every estimate value are appended as they stand.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region " SAP2005Elements Table Fields "

    ''' <summary>
    ''' Produces the "Column = value" list for the 84 element columns: 19 each of Element,
    ''' Description, CostBand and CO2Band, plus the eight _5/_6 entries of group 2 at the end.
    ''' PropertyCode is not included, so text built here never changes that column. Every value
    ''' passes through sqlText, and the result has no leading or trailing comma. For example, it
    ''' begins "Element1_1 = " followed by sqlText(EB.Element1_1), then ", Element1_2 = ".
    ''' </summary>
    Public Function FormatElementFields(ByVal EB As SAP2005Elements) As String
        ' Starting from Nothing works because VB's & treats Nothing as an empty string, so the
        ' first append yields just its own text, without a leading separator.
        Dim Fields As String = Nothing
        ' Only this first pair lacks the ", " prefix; every later pair adds its own separator,
        ' which is what keeps the list free of a leading comma.
        Fields &= "Element1_1 = " & sqlText(EB.Element1_1)
        Fields &= ", Element1_2 = " & sqlText(EB.Element1_2)
        Fields &= ", Element1_3 = " & sqlText(EB.Element1_3)
        Fields &= ", Element1_4 = " & sqlText(EB.Element1_4)
        Fields &= ", Element1_5 = " & sqlText(EB.Element1_5)
        Fields &= ", Element2_1 = " & sqlText(EB.Element2_1)
        Fields &= ", Element2_2 = " & sqlText(EB.Element2_2)
        Fields &= ", Element2_3 = " & sqlText(EB.Element2_3)
        Fields &= ", Element2_4 = " & sqlText(EB.Element2_4)
        Fields &= ", Element3_1 = " & sqlText(EB.Element3_1)
        Fields &= ", Element3_2 = " & sqlText(EB.Element3_2)
        Fields &= ", Element3_3 = " & sqlText(EB.Element3_3)
        Fields &= ", Element3_4 = " & sqlText(EB.Element3_4)
        Fields &= ", Element4 = " & sqlText(EB.Element4)
        Fields &= ", Element5 = " & sqlText(EB.Element5)
        Fields &= ", Element6 = " & sqlText(EB.Element6)
        Fields &= ", Element7 = " & sqlText(EB.Element7)
        Fields &= ", Element8 = " & sqlText(EB.Element8)
        Fields &= ", Element9 = " & sqlText(EB.Element9)

        ' Description columns follow the same numbering as the Element columns above, 1_1 to 1_5,
        ' 2_1 to 2_4, 3_1 to 3_4 and then 4 to 9, for 19 entries.
        Fields &= ", Description1_1 = " & sqlText(EB.Description1_1)
        Fields &= ", Description1_2 = " & sqlText(EB.Description1_2)
        Fields &= ", Description1_3 = " & sqlText(EB.Description1_3)
        Fields &= ", Description1_4 = " & sqlText(EB.Description1_4)
        Fields &= ", Description1_5 = " & sqlText(EB.Description1_5)
        Fields &= ", Description2_1 = " & sqlText(EB.Description2_1)
        Fields &= ", Description2_2 = " & sqlText(EB.Description2_2)
        Fields &= ", Description2_3 = " & sqlText(EB.Description2_3)
        Fields &= ", Description2_4 = " & sqlText(EB.Description2_4)
        Fields &= ", Description3_1 = " & sqlText(EB.Description3_1)
        Fields &= ", Description3_2 = " & sqlText(EB.Description3_2)
        Fields &= ", Description3_3 = " & sqlText(EB.Description3_3)
        Fields &= ", Description3_4 = " & sqlText(EB.Description3_4)
        Fields &= ", Description4 = " & sqlText(EB.Description4)
        Fields &= ", Description5 = " & sqlText(EB.Description5)
        Fields &= ", Description6 = " & sqlText(EB.Description6)
        Fields &= ", Description7 = " & sqlText(EB.Description7)
        Fields &= ", Description8 = " & sqlText(EB.Description8)
        Fields &= ", Description9 = " & sqlText(EB.Description9)

        ' CostBand columns repeat the same 19-entry numbering, each value again wrapped by
        ' sqlText.
        Fields &= ", CostBand1_1 = " & sqlText(EB.CostBand1_1)
        Fields &= ", CostBand1_2 = " & sqlText(EB.CostBand1_2)
        Fields &= ", CostBand1_3 = " & sqlText(EB.CostBand1_3)
        Fields &= ", CostBand1_4 = " & sqlText(EB.CostBand1_4)
        Fields &= ", CostBand1_5 = " & sqlText(EB.CostBand1_5)
        Fields &= ", CostBand2_1 = " & sqlText(EB.CostBand2_1)
        Fields &= ", CostBand2_2 = " & sqlText(EB.CostBand2_2)
        Fields &= ", CostBand2_3 = " & sqlText(EB.CostBand2_3)
        Fields &= ", CostBand2_4 = " & sqlText(EB.CostBand2_4)
        Fields &= ", CostBand3_1 = " & sqlText(EB.CostBand3_1)
        Fields &= ", CostBand3_2 = " & sqlText(EB.CostBand3_2)
        Fields &= ", CostBand3_3 = " & sqlText(EB.CostBand3_3)
        Fields &= ", CostBand3_4 = " & sqlText(EB.CostBand3_4)
        Fields &= ", CostBand4 = " & sqlText(EB.CostBand4)
        Fields &= ", CostBand5 = " & sqlText(EB.CostBand5)
        Fields &= ", CostBand6 = " & sqlText(EB.CostBand6)
        Fields &= ", CostBand7 = " & sqlText(EB.CostBand7)
        Fields &= ", CostBand8 = " & sqlText(EB.CostBand8)
        Fields &= ", CostBand9 = " & sqlText(EB.CostBand9)

        ' CO2Band columns repeat the same 19-entry numbering; together with the three groups above
        ' this makes 76 pairs so far.
        Fields &= ", CO2Band1_1 = " & sqlText(EB.CO2Band1_1)
        Fields &= ", CO2Band1_2 = " & sqlText(EB.CO2Band1_2)
        Fields &= ", CO2Band1_3 = " & sqlText(EB.CO2Band1_3)
        Fields &= ", CO2Band1_4 = " & sqlText(EB.CO2Band1_4)
        Fields &= ", CO2Band1_5 = " & sqlText(EB.CO2Band1_5)
        Fields &= ", CO2Band2_1 = " & sqlText(EB.CO2Band2_1)
        Fields &= ", CO2Band2_2 = " & sqlText(EB.CO2Band2_2)
        Fields &= ", CO2Band2_3 = " & sqlText(EB.CO2Band2_3)
        Fields &= ", CO2Band2_4 = " & sqlText(EB.CO2Band2_4)
        Fields &= ", CO2Band3_1 = " & sqlText(EB.CO2Band3_1)
        Fields &= ", CO2Band3_2 = " & sqlText(EB.CO2Band3_2)
        Fields &= ", CO2Band3_3 = " & sqlText(EB.CO2Band3_3)
        Fields &= ", CO2Band3_4 = " & sqlText(EB.CO2Band3_4)
        Fields &= ", CO2Band4 = " & sqlText(EB.CO2Band4)
        Fields &= ", CO2Band5 = " & sqlText(EB.CO2Band5)
        Fields &= ", CO2Band6 = " & sqlText(EB.CO2Band6)
        Fields &= ", CO2Band7 = " & sqlText(EB.CO2Band7)
        Fields &= ", CO2Band8 = " & sqlText(EB.CO2Band8)
        Fields &= ", CO2Band9 = " & sqlText(EB.CO2Band9)

        ' The _5 and _6 entries of group 2 are appended after all four main groups rather than
        ' inside them. The names and values builders below put them in the same trailing position,
        ' so the three lists stay aligned.
        Fields &= ", Element2_5 = " & sqlText(EB.Element2_5)
        Fields &= ", Element2_6 = " & sqlText(EB.Element2_6)
        Fields &= ", Description2_5 = " & sqlText(EB.Description2_5)
        Fields &= ", Description2_6 = " & sqlText(EB.Description2_6)
        Fields &= ", CostBand2_5 = " & sqlText(EB.CostBand2_5)
        Fields &= ", CostBand2_6 = " & sqlText(EB.CostBand2_6)
        Fields &= ", CO2Band2_5 = " & sqlText(EB.CO2Band2_5)
        Fields &= ", CO2Band2_6 = " & sqlText(EB.CO2Band2_6)
        ' The returned string has no SQL keyword, table name or row condition; it is only the
        ' assignment list.
        Return Fields
    End Function

    ''' <summary>
    ''' Returns the 85 column names of the element table in the exact order FormatElementFieldValues
    ''' emits its values. PropertyCode comes first, then the 19-entry Element, Description, CostBand
    ''' and CO2Band groups, then the eight group-2 _5/_6 names. Each name is a fixed literal, so the
    ''' result is the same on every call.
    ''' </summary>
    Public Function FormatElementFieldNames() As String
        Dim Names As String = Nothing
        ' PropertyCode leads this list, while FormatElementFields omits it entirely. This column
        ' list therefore only pairs with FormatElementFieldValues, never with the assignment list.
        Names &= "PropertyCode"
        Names &= ", Element1_1"
        Names &= ", Element1_2"
        Names &= ", Element1_3"
        Names &= ", Element1_4"
        Names &= ", Element1_5"
        Names &= ", Element2_1"
        Names &= ", Element2_2"
        Names &= ", Element2_3"
        Names &= ", Element2_4"
        Names &= ", Element3_1"
        Names &= ", Element3_2"
        Names &= ", Element3_3"
        Names &= ", Element3_4"
        Names &= ", Element4"
        Names &= ", Element5"
        Names &= ", Element6"
        Names &= ", Element7"
        Names &= ", Element8"
        Names &= ", Element9"

        Names &= ", Description1_1"
        Names &= ", Description1_2"
        Names &= ", Description1_3"
        Names &= ", Description1_4"
        Names &= ", Description1_5"
        Names &= ", Description2_1"
        Names &= ", Description2_2"
        Names &= ", Description2_3"
        Names &= ", Description2_4"
        Names &= ", Description3_1"
        Names &= ", Description3_2"
        Names &= ", Description3_3"
        Names &= ", Description3_4"
        Names &= ", Description4"
        Names &= ", Description5"
        Names &= ", Description6"
        Names &= ", Description7"
        Names &= ", Description8"
        Names &= ", Description9"

        Names &= ", CostBand1_1"
        Names &= ", CostBand1_2"
        Names &= ", CostBand1_3"
        Names &= ", CostBand1_4"
        Names &= ", CostBand1_5"
        Names &= ", CostBand2_1"
        Names &= ", CostBand2_2"
        Names &= ", CostBand2_3"
        Names &= ", CostBand2_4"
        Names &= ", CostBand3_1"
        Names &= ", CostBand3_2"
        Names &= ", CostBand3_3"
        Names &= ", CostBand3_4"
        Names &= ", CostBand4"
        Names &= ", CostBand5"
        Names &= ", CostBand6"
        Names &= ", CostBand7"
        Names &= ", CostBand8"
        Names &= ", CostBand9"

        Names &= ", CO2Band1_1"
        Names &= ", CO2Band1_2"
        Names &= ", CO2Band1_3"
        Names &= ", CO2Band1_4"
        Names &= ", CO2Band1_5"
        Names &= ", CO2Band2_1"
        Names &= ", CO2Band2_2"
        Names &= ", CO2Band2_3"
        Names &= ", CO2Band2_4"
        Names &= ", CO2Band3_1"
        Names &= ", CO2Band3_2"
        Names &= ", CO2Band3_3"
        Names &= ", CO2Band3_4"
        Names &= ", CO2Band4"
        Names &= ", CO2Band5"
        Names &= ", CO2Band6"
        Names &= ", CO2Band7"
        Names &= ", CO2Band8"
        Names &= ", CO2Band9"

        ' These eight names must stay at the end, in this order, to match the last eight values
        ' appended in FormatElementFieldValues. Moving them shifts every later value into the
        ' wrong column.
        Names &= ", Element2_5"
        Names &= ", Element2_6"
        Names &= ", Description2_5"
        Names &= ", Description2_6"
        Names &= ", CostBand2_5"
        Names &= ", CostBand2_6"
        Names &= ", CO2Band2_5"
        Names &= ", CO2Band2_6"

        ' Example of the shape: "PropertyCode, Element1_1, Element1_2, ..., CO2Band2_5,
        ' CO2Band2_6", with 85 comma-separated entries and 84 separators.
        Return Names
    End Function

    ''' <summary>
    ''' Builds the value list that pairs position by position with FormatElementFieldNames. It has
    ''' 85 entries: PropertyCode, then the 84 element values through sqlText in the same group
    ''' order. Any column added here must be added to the names list at the same index, or the
    ''' INSERT columns and values stop matching.
    ''' </summary>
    Public Function FormatElementFieldValues(ByVal EB As SAP2005Elements) As String
        Dim Values As String = Nothing
        ' PropertyCode is concatenated directly, without sqlText, unlike every other value in this
        ' list. Whatever VB's & produces for it lands in the text unchanged.
        Values &= EB.PropertyCode
        ' From here on each value is prefixed with ", ", matching the separator the names list
        ' puts before each of its own entries.
        Values &= ", " & sqlText(EB.Element1_1)
        Values &= ", " & sqlText(EB.Element1_2)
        Values &= ", " & sqlText(EB.Element1_3)
        Values &= ", " & sqlText(EB.Element1_4)
        Values &= ", " & sqlText(EB.Element1_5)
        Values &= ", " & sqlText(EB.Element2_1)
        Values &= ", " & sqlText(EB.Element2_2)
        Values &= ", " & sqlText(EB.Element2_3)
        Values &= ", " & sqlText(EB.Element2_4)
        Values &= ", " & sqlText(EB.Element3_1)
        Values &= ", " & sqlText(EB.Element3_2)
        Values &= ", " & sqlText(EB.Element3_3)
        Values &= ", " & sqlText(EB.Element3_4)
        Values &= ", " & sqlText(EB.Element4)
        Values &= ", " & sqlText(EB.Element5)
        Values &= ", " & sqlText(EB.Element6)
        Values &= ", " & sqlText(EB.Element7)
        Values &= ", " & sqlText(EB.Element8)
        Values &= ", " & sqlText(EB.Element9)

        Values &= ", " & sqlText(EB.Description1_1)
        Values &= ", " & sqlText(EB.Description1_2)
        Values &= ", " & sqlText(EB.Description1_3)
        Values &= ", " & sqlText(EB.Description1_4)
        Values &= ", " & sqlText(EB.Description1_5)
        Values &= ", " & sqlText(EB.Description2_1)
        Values &= ", " & sqlText(EB.Description2_2)
        Values &= ", " & sqlText(EB.Description2_3)
        Values &= ", " & sqlText(EB.Description2_4)
        Values &= ", " & sqlText(EB.Description3_1)
        Values &= ", " & sqlText(EB.Description3_2)
        Values &= ", " & sqlText(EB.Description3_3)
        Values &= ", " & sqlText(EB.Description3_4)
        Values &= ", " & sqlText(EB.Description4)
        Values &= ", " & sqlText(EB.Description5)
        Values &= ", " & sqlText(EB.Description6)
        Values &= ", " & sqlText(EB.Description7)
        Values &= ", " & sqlText(EB.Description8)
        Values &= ", " & sqlText(EB.Description9)

        Values &= ", " & sqlText(EB.CostBand1_1)
        Values &= ", " & sqlText(EB.CostBand1_2)
        Values &= ", " & sqlText(EB.CostBand1_3)
        Values &= ", " & sqlText(EB.CostBand1_4)
        Values &= ", " & sqlText(EB.CostBand1_5)
        Values &= ", " & sqlText(EB.CostBand2_1)
        Values &= ", " & sqlText(EB.CostBand2_2)
        Values &= ", " & sqlText(EB.CostBand2_3)
        Values &= ", " & sqlText(EB.CostBand2_4)
        Values &= ", " & sqlText(EB.CostBand3_1)
        Values &= ", " & sqlText(EB.CostBand3_2)
        Values &= ", " & sqlText(EB.CostBand3_3)
        Values &= ", " & sqlText(EB.CostBand3_4)
        Values &= ", " & sqlText(EB.CostBand4)
        Values &= ", " & sqlText(EB.CostBand5)
        Values &= ", " & sqlText(EB.CostBand6)
        Values &= ", " & sqlText(EB.CostBand7)
        Values &= ", " & sqlText(EB.CostBand8)
        Values &= ", " & sqlText(EB.CostBand9)

        Values &= ", " & sqlText(EB.CO2Band1_1)
        Values &= ", " & sqlText(EB.CO2Band1_2)
        Values &= ", " & sqlText(EB.CO2Band1_3)
        Values &= ", " & sqlText(EB.CO2Band1_4)
        Values &= ", " & sqlText(EB.CO2Band1_5)
        Values &= ", " & sqlText(EB.CO2Band2_1)
        Values &= ", " & sqlText(EB.CO2Band2_2)
        Values &= ", " & sqlText(EB.CO2Band2_3)
        Values &= ", " & sqlText(EB.CO2Band2_4)
        Values &= ", " & sqlText(EB.CO2Band3_1)
        Values &= ", " & sqlText(EB.CO2Band3_2)
        Values &= ", " & sqlText(EB.CO2Band3_3)
        Values &= ", " & sqlText(EB.CO2Band3_4)
        Values &= ", " & sqlText(EB.CO2Band4)
        Values &= ", " & sqlText(EB.CO2Band5)
        Values &= ", " & sqlText(EB.CO2Band6)
        Values &= ", " & sqlText(EB.CO2Band7)
        Values &= ", " & sqlText(EB.CO2Band8)
        Values &= ", " & sqlText(EB.CO2Band9)

        ' This trailing block mirrors the trailing block of FormatElementFieldNames entry for
        ' entry: Element, Description, CostBand and then CO2Band, _5 before _6.
        Values &= ", " & sqlText(EB.Element2_5)
        Values &= ", " & sqlText(EB.Element2_6)
        Values &= ", " & sqlText(EB.Description2_5)
        Values &= ", " & sqlText(EB.Description2_6)
        Values &= ", " & sqlText(EB.CostBand2_5)
        Values &= ", " & sqlText(EB.CostBand2_6)
        Values &= ", " & sqlText(EB.CO2Band2_5)
        Values &= ", " & sqlText(EB.CO2Band2_6)
        ' For a record with PropertyCode P, the result reads "P, " followed by
        ' sqlText(EB.Element1_1), then ", " and the remaining 83 converted values.
        Return Values
    End Function

#End Region

#Region " SAP2005Estimates Table Fields "

    ''' <summary>
    ''' Produces the "Column = value" list for the 15 estimate columns: five measures each for the
    ''' Current, Potential and Enhanced scenarios. No value passes through sqlText. Each is
    ''' converted by VB's &amp; and appended as it stands, so the text depends entirely on how that
    ''' conversion renders the field. PropertyCode is left out here, just as in FormatElementFields.
    ''' </summary>
    Public Function FormatEstimateFields(ByVal Est As SAP2005Estimates) As String
        Dim Values As String = Nothing
        ' As in the element builders, Values starts as Nothing and the first & turns that into
        ' this pair with no leading comma.
        Values &= "Current_PrimaryEnergy = " & Est.Current_PrimaryEnergy
        Values &= ", Current_CO2Emissions = " & Est.Current_CO2Emissions
        Values &= ", Current_LightingCost = " & Est.Current_LightingCost
        Values &= ", Current_HeatingCost = " & Est.Current_HeatingCost
        Values &= ", Current_WaterCost = " & Est.Current_WaterCost

        ' The Potential block repeats the Current block's five measures in the same order: primary
        ' energy, CO2 emissions, then lighting, heating and water cost.
        Values &= ", Potential_PrimaryEnergy = " & Est.Potential_PrimaryEnergy
        Values &= ", Potential_CO2Emissions = " & Est.Potential_CO2Emissions
        Values &= ", Potential_LightingCost = " & Est.Potential_LightingCost
        Values &= ", Potential_HeatingCost = " & Est.Potential_HeatingCost
        Values &= ", Potential_WaterCost = " & Est.Potential_WaterCost

        ' The Enhanced block keeps that same five-measure order, which the names and values
        ' builders below also follow.
        Values &= ", Enhanced_PrimaryEnergy = " & Est.Enhanced_PrimaryEnergy
        Values &= ", Enhanced_CO2Emissions = " & Est.Enhanced_CO2Emissions
        Values &= ", Enhanced_LightingCost = " & Est.Enhanced_LightingCost
        Values &= ", Enhanced_HeatingCost = " & Est.Enhanced_HeatingCost
        Values &= ", Enhanced_WaterCost = " & Est.Enhanced_WaterCost

        ' The result is an assignment list of 15 pairs with 14 separators and no SQL keywords.
        Return Values
    End Function

    ''' <summary>
    ''' Returns the 16 estimate column names, PropertyCode first and then the 15 scenario columns.
    ''' They appear in the order FormatEstimateFieldValues appends its values, so the two results
    ''' can be used as matching column and value lists.
    ''' </summary>
    Public Function FormatEstimateFieldNames() As String
        Dim Names As String = Nothing
        ' PropertyCode occupies position one here and in FormatEstimateFieldValues, but it does
        ' not appear in FormatEstimateFields.
        Names &= "PropertyCode"
        Names &= ", Current_PrimaryEnergy"
        Names &= ", Current_CO2Emissions"
        Names &= ", Current_LightingCost"
        Names &= ", Current_HeatingCost"
        Names &= ", Current_WaterCost"

        Names &= ", Potential_PrimaryEnergy"
        Names &= ", Potential_CO2Emissions"
        Names &= ", Potential_LightingCost"
        Names &= ", Potential_HeatingCost"
        Names &= ", Potential_WaterCost"

        Names &= ", Enhanced_PrimaryEnergy"
        Names &= ", Enhanced_CO2Emissions"
        Names &= ", Enhanced_LightingCost"
        Names &= ", Enhanced_HeatingCost"
        Names &= ", Enhanced_WaterCost"
        ' For example, the result begins "PropertyCode, Current_PrimaryEnergy,
        ' Current_CO2Emissions" and ends with "Enhanced_WaterCost".
        Return Names
    End Function

    ''' <summary>
    ''' Builds the 16-entry value list matching FormatEstimateFieldNames: PropertyCode, then the
    ''' Current, Potential and Enhanced values in that order. As with FormatEstimateFields, no value
    ''' is wrapped by sqlText, so each appears exactly as VB's &amp; renders it.
    ''' </summary>
    Public Function FormatEstimateFieldValues(ByVal Est As SAP2005Estimates) As String
        Dim Values As String = Nothing
        ' PropertyCode is the first entry with no prefix; every later value adds ", " so the count
        ' of entries stays equal to the names list.
        Values &= Est.PropertyCode
        ' Each position must correspond to the same index in FormatEstimateFieldNames; for
        ' example, entry two is Current_PrimaryEnergy in both.
        Values &= ", " & Est.Current_PrimaryEnergy
        Values &= ", " & Est.Current_CO2Emissions
        Values &= ", " & Est.Current_LightingCost
        Values &= ", " & Est.Current_HeatingCost
        Values &= ", " & Est.Current_WaterCost

        Values &= ", " & Est.Potential_PrimaryEnergy
        Values &= ", " & Est.Potential_CO2Emissions
        Values &= ", " & Est.Potential_LightingCost
        Values &= ", " & Est.Potential_HeatingCost
        Values &= ", " & Est.Potential_WaterCost

        Values &= ", " & Est.Enhanced_PrimaryEnergy
        Values &= ", " & Est.Enhanced_CO2Emissions
        Values &= ", " & Est.Enhanced_LightingCost
        Values &= ", " & Est.Enhanced_HeatingCost
        Values &= ", " & Est.Enhanced_WaterCost
        ' With PropertyCode P and values v1 through v15, the result is "P, v1, v2, ..., v15": 16
        ' entries separated by 15 commas.
        Return Values
    End Function

#End Region

End Class
