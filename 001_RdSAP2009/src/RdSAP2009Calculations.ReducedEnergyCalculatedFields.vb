' Builds an SQL assignment list of the form "Column = value, Column = value" from the calculated
' energy results in one RdSAP2009Data object, for the caller to place in a statement.
Option Compare Text
Imports System.Math
Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    Function FormatReducedEnergyCalculatedFields(ByVal Energy As RdSAP2009Data) As String

        ' Starting from Nothing works because &= treats Nothing as an empty string, so the first
        ' pair has no leading comma.
        Dim SQLFields As String = Nothing

        SQLFields &= "SAPValue = " & Energy.SAPValue
        SQLFields &= ", SAPRating = " & Energy.SAPrating
        ' Only the band fields go through sqlText; the other values are appended without quotes.
        SQLFields &= ", SAPBand = " & sqlText(Energy.SAPBand)

        SQLFields &= ", EIValue = " & Energy.EIValue
        SQLFields &= ", EIRating = " & Energy.EIRating
        SQLFields &= ", EIBand = " & sqlText(Energy.EIBand)

        SQLFields &= ", DERValue = " & Energy.DERValue
        SQLFields &= ", DERRating = " & Energy.DERrating
        SQLFields &= ", TERValue = " & Energy.TERValue
        SQLFields &= ", TERRating = " & Energy.TERRating
        SQLFields &= ", EnergyCost = " & Energy.EnergyCost
        SQLFields &= ", PrimaryEnergy = " & Energy.PrimaryEnergy
        SQLFields &= ", PrimaryEnergyM2 = " & Energy.PrimaryEnergyM2


        SQLFields &= ", CO2emissions = " & Energy.CO2Emissions
        SQLFields &= ", CO2emissionsM2 = " & Energy.CO2EmissionsM2
        SQLFields &= ", RHISpaceHeating = " & Energy.RHISpaceHeating
        SQLFields &= ", RHIWaterHeating = " & Energy.RHIWaterHeating

        ' The list has no trailing comma.
        Return SQLFields
    End Function

End Class
