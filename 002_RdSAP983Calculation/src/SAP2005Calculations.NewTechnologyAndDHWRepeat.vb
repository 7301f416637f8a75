' Computes three sets of figures from lookup tables: new-technology energy, cost, emission and
' primary-energy figures; community domestic-hot-water-only figures; and a wind speed correction
' factor for a turbine height. CalculateSAP_NT multiplies saved and used energy by looked-up unit
' prices and emission and primary-energy factors. CalculateDHWonly scales fields 81 and 51, which
' must already be set in Calculations, by a distribution loss factor. GetWindSpeedCorrectionFactor
' takes an exact height match or interpolates between neighbouring rows. Each query opens the
' shared reader with the inherited helpers and closes it before the next one, and Option Compare
' Text makes the string comparisons on fuel and type names ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Results go out through Calculations and the two ByRef used-price and used-cost arguments,
    ''' and fOK is never changed, so the function returns True. fCommunity is not read here.
    ''' </summary>
    Private Function CalculateSAP_NT(ByRef Energy As SAP2005Data, ByRef Calculations As SAP2005Calculations.SAP2005Calcs, ByRef CO2 As CO2Record, ByRef dblUsedPriceNT As Double, ByRef dblUsedCostNT As Double, ByVal fCommunity As Boolean) As Boolean
        Dim rsData As SqlDataReader = Nothing
        Dim fOK As Boolean = True
        Dim strWhere As String

        If Energy.NTPresent Then

            'Fuel prices
            Dim fuelTariff = If(Energy.NTFuelSaved = "Electricity (standard)", "Electricity (standard tariff)", Energy.NTFuelSaved)
            ' The unmapped name is looked up as it stands. If no price row is found,
            ' dblSavedPriceNT keeps whatever value it held before this call rather than being
            ' reset.
            strWhere = "FuelType = " & sqlText(fuelTariff)
            If sqlOpenDR(rsData, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblSavedPriceNT = CDbl(rsData("UnitPrice"))
            End If
            sqlCloseDR(rsData)

            fuelTariff = If(Energy.NTFuelUsed = "Electricity (standard)", "Electricity (standard tariff)", Energy.NTFuelUsed)
            strWhere = "FuelType = " & sqlText(fuelTariff)
            ' The same applies to the used fuel: with no matching row, dblUsedPriceNT keeps the
            ' caller's value.
            If sqlOpenDR(rsData, strTableNameFuelPrices, Nothing, strWhere, Nothing, 0, 1) Then
                dblUsedPriceNT = CDbl(rsData("UnitPrice"))
            End If
            sqlCloseDR(rsData)


            Calculations.dblField95NT = Energy.NTEnergySaved
            ' Example: 2000 units saved at a unit price of 7.5 gives 2000 * 7.5 * 0.01 = 150.
            Calculations.dblField95aNT = Calculations.dblField95NT * Calculations.dblSavedPriceNT * 0.01
            Calculations.dblField96NT = Energy.NTEnergyUsed
            ' The used cost goes back only through the ByRef argument and is not stored in
            ' Calculations.
            dblUsedCostNT = Calculations.dblField96NT * dblUsedPriceNT * 0.01


            'CO2 Emissions
            Dim fuel As String
            ' Fuel names are reduced to the emission table's categories. Any name containing
            ' Anthracite is checked first, then wood fuels as judged by IsWood, then standard
            ' electricity, and any other name is looked up verbatim.
            If Contains(Energy.NTFuelSaved, "Anthracite") Then
                fuel = "Anthracite"
            ElseIf IsWood(Energy.NTFuelSaved) Then
                fuel = "Wood"
            ElseIf Energy.NTFuelSaved = "Electricity (standard)" Then
                fuel = "Electricity"
            Else
                fuel = Energy.NTFuelSaved
            End If

            strWhere = "FuelType = " & sqlText(fuel)
            If sqlOpenDR(rsData, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblSavedEmissionsNT = CDbl(rsData("EmissionsFactor"))
                Calculations.dblSavedPrimaryEnergyNT = CDbl(rsData("PrimaryEnergyFactor"))
            Else
                Calculations.dblSavedEmissionsNT = 0
                Calculations.dblSavedPrimaryEnergyNT = 0
            End If
            sqlCloseDR(rsData)


            If Contains(Energy.NTFuelUsed, "Anthracite") Then
                fuel = "Anthracite"
            ElseIf IsWood(Energy.NTFuelUsed) Then
                fuel = "Wood"
            ElseIf Energy.NTFuelUsed = "Electricity (standard)" Then
                fuel = "Electricity"
            Else
                fuel = Energy.NTFuelUsed
            End If

            strWhere = "FuelType = " & sqlText(fuel)
            If sqlOpenDR(rsData, "983 RdSAP2005-SAP - CO2 Emissions", Nothing, strWhere, Nothing, 0, 1) Then
                Calculations.dblUsedEmissionsNT = CDbl(rsData("EmissionsFactor"))
                Calculations.dblUsedPrimaryEnergyNT = CDbl(rsData("PrimaryEnergyFactor"))
            Else
                Calculations.dblUsedEmissionsNT = 0
                Calculations.dblUsedPrimaryEnergyNT = 0
            End If
            sqlCloseDR(rsData)

            ' Example: 2000 units saved with an emission factor of 0.5 gives field 110 = 1000.
            ' Field 111 is built the same way from the used energy and the used fuel's factors.
            Calculations.dblField110NT = Calculations.dblField95NT * Calculations.dblSavedEmissionsNT
            Calculations.dblField110NTPrimaryEnergy = Calculations.dblField95NT * Calculations.dblSavedPrimaryEnergyNT

            Calculations.dblField111NT = Calculations.dblField96NT * Calculations.dblUsedEmissionsNT
            Calculations.dblField111NTPrimaryEnergy = Calculations.dblField96NT * Calculations.dblUsedPrimaryEnergyNT
        Else

            ' With no new technology present, every output is zeroed, so values from an earlier
            ' run on the same Calculations cannot carry over.
            Calculations.dblField95NT = 0
            Calculations.dblSavedPriceNT = 0
            Calculations.dblField95aNT = 0

            Calculations.dblField96NT = 0
            dblUsedPriceNT = 0
            dblUsedCostNT = 0

            Calculations.dblSavedEmissionsNT = 0
            Calculations.dblSavedPrimaryEnergyNT = 0
            Calculations.dblUsedEmissionsNT = 0
            Calculations.dblUsedPrimaryEnergyNT = 0
            Calculations.dblField110NT = 0
            Calculations.dblField110NTPrimaryEnergy = 0
            Calculations.dblField111NT = 0
            Calculations.dblField111NTPrimaryEnergy = 0

        End If

        Return fOK

    End Function

    ''' <summary>
    ''' Returns whether a distribution loss row was found. When it is not, dblCommunityField87a_DHW
    ''' and dblCommunityField87b_DHW are left unchanged.
    ''' </summary>
    Private Function CalculateDHWonly(ByRef Energy As SAP2005Data, ByRef Calculations As SAP2005Calculations.SAP2005Calcs) As Boolean
        Dim dblTempVol As Double
        Dim dblTempNumDwellings As Double
        Dim dblField87b_CHP As Double
        Dim dblCHPField87a_DHW As Double
        Dim dblTotalWater As Double
        Dim rsData As SqlDataReader = Nothing
        Dim dblDHWonly_Cost As Double = 100
        Dim fOK As Boolean
        Dim dblDistributionLossFactor As Double
        Dim dblCommHeat1 As Double
        Dim dblCommHeat2 As Double
        Dim strWhere As String

        ' The CHP type sets the volume multiplier to 1 and any other type sets it to 0, which
        ' zeroes the "a" figures. The dwellings multiplier is 1 in both cases.
        If Energy.DHWonlyType = "Community DHW only - CHP" Then
            dblTempVol = 1
            dblTempNumDwellings = 1
        Else
            dblTempVol = 0
            dblTempNumDwellings = 1
        End If

        'Distribution loss
        strWhere = "MainsDistributionType = " & sqlText(Energy.DHWonlyMainsDistributionType)
        fOK = sqlOpenDR(rsData, "983 RdSAP2005-SAP - Distribution Loss Factor", Nothing, strWhere, Nothing, 0, 1)
        If fOK Then
            dblDistributionLossFactor = CDbl(rsData("Factor"))
            ' Because dblDHWonly_Cost is fixed at 100, the * 100 and / 100 cancel. Example: field
            ' 81 = 3000 with a factor of 1.05 gives 3000 * 1 * 100 / 100 * 1.05 = 3150.
            dblTotalWater = Calculations.dblField81 * dblTempVol * 100
            If dblTotalWater <> 0 And dblDHWonly_Cost <> 0 Then
                dblCHPField87a_DHW = dblTotalWater / dblDHWonly_Cost * dblDistributionLossFactor
            Else
                dblCHPField87a_DHW = 0
            End If
            dblTotalWater = Calculations.dblField81 * dblTempNumDwellings * 100
            dblCommHeat1 = Calculations.dblField51 * dblTempVol * 100
            dblCommHeat2 = Calculations.dblField51 * dblTempNumDwellings * 100
            If dblDHWonly_Cost <> 0 Then
                If dblTotalWater <> 0 Then
                    dblField87b_CHP = dblTotalWater / dblDHWonly_Cost * dblDistributionLossFactor
                End If
                If Energy.DHWonlyType = "Community DHW only - CHP" Then
                    ' Example: field 51 = 8000 with a factor of 1.05 gives 8000 * 100 / 100 * 1.05
                    ' = 8400.
                    Calculations.dblCommunityField87a_DHW = dblCommHeat1 / dblDHWonly_Cost * dblDistributionLossFactor
                Else
                    Calculations.dblCommunityField87a_DHW = 0
                End If
                Calculations.dblCommunityField87b_DHW = dblCommHeat2 / dblDHWonly_Cost * dblDistributionLossFactor
            Else
                Calculations.dblCommunityField87a_DHW = 0
                Calculations.dblCommunityField87b_DHW = 0
            End If
        End If
        ' The reader is closed whether or not the query found a row.
        sqlCloseDR(rsData)

        Return fOK

    End Function

    ''' <summary>
    ''' An exact terrain and height match returns its factor directly. Otherwise a row below and a
    ''' row above the height are found and interpolated. With no exact or lower row the result is 0,
    ''' and with a lower row but no higher one the lower factor is returned.
    ''' </summary>
    Private Function GetWindSpeedCorrectionFactor(ByVal strTerrainType As String, ByVal dblTurbineHeight As Double) As Double
        Dim dblUnewU As Double
        Dim dblLowerHeight As Double
        Dim dblLowFactor As Double
        Dim dblHiHeight As Double
        Dim dblHiFactor As Double
        Dim rsData As SqlDataReader = Nothing
        Dim fOK As Boolean
        Dim fEqual As Boolean
        Dim fLower As Boolean
        Dim strSQL As String

        dblUnewU = 0
        fEqual = False
        fLower = False


        strSQL = "" & _
            "SELECT TOP 1 [983 RdSAP2005-SAP - Wind Speed Correction Factors].* " & _
            "FROM [983 RdSAP2005-SAP - Wind Speed Correction Factors] " & _
            "WHERE (TerrainType = " & sqlText(strTerrainType) & " AND Height = " & dblTurbineHeight & ")"
        ' The height is joined into the SQL text as a number, so an exact match needs the stored
        ' Height to equal it precisely.
        fOK = sqlOpenDR2(rsData, strSQL, 1)

        If fOK Then
            fEqual = True
            dblUnewU = CDbl(rsData("Factor"))
        End If
        sqlCloseDR(rsData)

        strSQL = "" & _
          "SELECT TOP 1 [983 RdSAP2005-SAP - Wind Speed Correction Factors].* " & _
          "FROM [983 RdSAP2005-SAP - Wind Speed Correction Factors] " & _
          "WHERE (TerrainType = " & sqlText(strTerrainType) & " AND Height < " & dblTurbineHeight & ") "
        ' The lower neighbour is the row with the largest Factor among heights below, not the
        ' largest Height. It is the nearest height only where Factor rises with Height.
        strSQL = strSQL & "ORDER BY Factor DESC"
        If fEqual = False Then
            fOK = sqlOpenDR2(rsData, strSQL, 1)

            If fOK Then
                fLower = True
                dblLowerHeight = CDbl(rsData("Height"))
                dblLowFactor = CDbl(rsData("Factor"))
            End If
            sqlCloseDR(rsData)
        End If

        strSQL = "" & _
          "SELECT TOP 1 [983 RdSAP2005-SAP - Wind Speed Correction Factors].* " & _
          "FROM [983 RdSAP2005-SAP - Wind Speed Correction Factors] " & _
          "WHERE (TerrainType = " & sqlText(strTerrainType) & " AND Height > " & dblTurbineHeight & ") "
        ' The upper neighbour is likewise the row with the smallest Factor among heights above.
        ' This query runs only when no exact match existed and a lower row was found.
        strSQL = strSQL & "ORDER BY Factor"
        If fLower Then
            fOK = sqlOpenDR2(rsData, strSQL, 1)

            If fOK Then
                dblHiHeight = CDbl(rsData("Height"))
                dblHiFactor = CDbl(rsData("Factor"))
            Else
                fLower = False
                ' With nothing above the turbine height, the lower row's factor is returned
                ' without interpolation.
                dblUnewU = dblLowFactor
            End If
            sqlCloseDR(rsData)
        End If

        ' Both neighbouring heights, the turbine height and both factors are passed to
        ' InterPolate. This call is reached only when both a lower and a higher row exist.
        If fLower Then dblUnewU = InterPolate(dblLowerHeight, dblHiHeight, dblTurbineHeight, dblLowFactor, dblHiFactor)

        Return dblUnewU

    End Function

End Class
