' Writes a summary section onto a PDF page by drawing labelled rows for one assessment and then
' for its improved version. The rows use the shared vertical position intY and the column
' positions in aCol. The order of the calls sets the order of rows on the page. DrawLine and extra
' intY steps mark the breaks between groups.
Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports RdSAP2009.SAP2009Calculations

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' The second data set supplies only the rating, emissions, energy and cost rows. Fabric, RHI,
    ''' DER and TER rows come from the first data set alone.
    ''' </summary>
    Private Sub SaveSummary(ByVal objData As SAP2009Calculations.SAP2009Data, ByVal objDataImproved As SAP2009Calculations.SAP2009Data)
        ' Moves intY down 10 units to leave a gap before the first row.
        intY += 10
        DrawValueC2("Fabric Energy Efficiency", objData.FEErating, Nothing)
        DrawLine()
        ' Section headings are drawn bold at size 8 in the first column, aCol(1).
        DrawStringY("Renewable Heat Incentive", aCol(1), XFontStyle.Bold, 8, False)
        DrawValueC2("RHI Space Heating Demand (kWh/Year)", objData.RHISpaceHeating, Nothing)
        DrawValueC2("RHI Water Heating Demand (kWh/Year)", objData.RHIWaterHeating, Nothing)
        DrawLine()
        DrawValueC2("Dwelling CO2 Emission Rate (DER)", objData.DERrating, Nothing)
        DrawLine()
        DrawValueC2("Target CO2 Emission Rate (TER)", objData.TERRating, Nothing)
        DrawLine()

        DrawStringY("Energy Ratings", aCol(1), XFontStyle.Bold, 8, False)
        DrawValueC2("SAP Value", objData.SAPValue, Nothing)
        DrawValueC2("SAP Rating", objData.SAPrating, Nothing)
        DrawStringC2("SAP Band", objData.SAPBand, Nothing)
        ' An extra 10-unit step separates the SAP group from the EI group.
        intY += 10
        DrawValueC2("EI Vaue", objData.EIValue, Nothing)
        DrawValueC2("EI Rating", objData.EIRating, Nothing)
        DrawStringC2("EI Band", objData.EIBand, Nothing)
        intY += 10

        DrawValueC2("CO2 Emissions (Tonnes/Year)", objData.CO2Emissions, Nothing)
        DrawValueC2("Primary Energy (kWh/Year)", objData.PrimaryEnergy, Nothing)
        DrawValueC2("Primary Energy (kWh/M²/Year)", objData.PrimaryEnergyM2, Nothing)
        DrawValueC2("Energy Cost (£/Year)", objData.EnergyCost, Nothing)


        DrawLine()
        DrawStringY("Energy Ratings (with Improvements Applied)", aCol(1), XFontStyle.Bold, 8, False)
        ' These rows use the same labels as the base rating rows, so a label changed above should
        ' be changed here too.
        DrawValueC2("SAP Value", objDataImproved.SAPValue, Nothing)
        DrawValueC2("SAP Rating", objDataImproved.SAPrating, Nothing)
        DrawStringC2("SAP Band", objDataImproved.SAPBand, Nothing)
        intY += 10
        DrawValueC2("EI Vaue", objDataImproved.EIValue, Nothing)
        DrawValueC2("EI Rating", objDataImproved.EIRating, Nothing)
        DrawStringC2("EI Band", objDataImproved.EIBand, Nothing)
        intY += 10

        DrawValueC2("CO2 Emissions (Tonnes/Year)", objDataImproved.CO2Emissions, Nothing)
        DrawValueC2("Primary Energy (kWh/Year)", objDataImproved.PrimaryEnergy, Nothing)
        DrawValueC2("Primary Energy (kWh/M²/Year)", objDataImproved.PrimaryEnergyM2, Nothing)
        ' No closing line or gap follows the last row.
        DrawValueC2("Energy Cost (£/Year)", objDataImproved.EnergyCost, Nothing)
    End Sub


End Class
