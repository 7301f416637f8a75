' Compares two SAP2005Data snapshots and reports which inputs and results differ as one text
' message, and declares plain record structures for boiler, cogeneration, cooker boiler, fuel
' price, mechanical ventilation, manufacturer and roof material rows and for a breakdown of
' emissions and primary energy. ShowChangesEnergyData reads its two arguments without changing
' them and sends its only output through InfoMessage. The record types are structures, so every
' assignment or argument pass copies all fields, and changing a copy leaves the source untouched.
' Option Compare Text makes every String comparison in this file ignore case, including the final
' emptiness test and any <> test on a String field.
Option Compare Text

Imports System.Math

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Builds a change report by testing each listed field of EnergyNew against the same field of
    ''' EnergyOld and appending one "label - New = x, Old = y" line per difference. The letter
    ''' prefixes (A], B], ... U]) group the fields, and a blank line follows each group. Fields not
    ''' listed here are never reported, so a new field needs its own If block. Example: with only
    ''' PercentDraughtStripped changed from 50 to 80, the message is a run of blank lines plus "D]
    ''' PercentDraughtStripped - New = 80, Old =50".
    ''' </summary>
    Private Sub ShowChangesEnergyData(ByVal EnergyOld As SAP2005Data, ByVal EnergyNew As SAP2005Data)
        ' Starts as Nothing. This works because VB's & operator treats Nothing as an empty string,
        ' so the first append needs no special case.
        Dim tempValue As String = Nothing

        ' Compares the unrounded values but prints them rounded to 2 places. Example: 65.001
        ' against 65.004 differ and still produce a line, yet both show as 65. Math.Round rounds
        ' midpoints to even by default.
        If EnergyNew.SAPValue <> EnergyOld.SAPValue Then _
            tempValue &= "SAP Value - New = " & Round(EnergyNew.SAPValue, 2) & ", Old =" & Round(EnergyOld.SAPValue, 2) & vbNewLine
        If EnergyNew.EIValue <> EnergyOld.EIValue Then _
            tempValue &= "EI Value - New = " & Round(EnergyNew.EIValue, 2) & ", Old =" & Round(EnergyOld.EIValue, 2) & vbNewLine

        ' Separators are appended whether or not anything in the group changed. As a result
        ' tempValue is never Nothing by the time of the Trim call, and a run with no differences
        ' yields only newlines.
        tempValue &= vbNewLine

        ' Four roof U-value slots are compared one by one, and values print at full precision, not
        ' rounded like the SAP and EI lines.
        If EnergyNew.RoofType1UValue <> EnergyOld.RoofType1UValue Then _
            tempValue &= "A] RoofType1UValue - New = " & EnergyNew.RoofType1UValue & ", Old =" & EnergyOld.RoofType1UValue & vbNewLine
        If EnergyNew.RoofType2UValue <> EnergyOld.RoofType2UValue Then _
            tempValue &= "A] RoofType2UValue - New = " & EnergyNew.RoofType2UValue & ", Old =" & EnergyOld.RoofType2UValue & vbNewLine
        If EnergyNew.RoofType3UValue <> EnergyOld.RoofType3UValue Then _
            tempValue &= "A] RoofType3UValue - New = " & EnergyNew.RoofType3UValue & ", Old =" & EnergyOld.RoofType3UValue & vbNewLine
        If EnergyNew.RoofType4UValue <> EnergyOld.RoofType4UValue Then _
            tempValue &= "A] RoofType4UValue - New = " & EnergyNew.RoofType4UValue & ", Old =" & EnergyOld.RoofType4UValue & vbNewLine

        tempValue &= vbNewLine

        ' Only the first wall type's area and U-value are compared. Other wall types are not
        ' reported even if they change.
        If EnergyNew.WallType1Area <> EnergyOld.WallType1Area Then _
            tempValue &= "B] WallType1Area - New = " & EnergyNew.WallType1Area & ", Old =" & EnergyOld.WallType1Area & vbNewLine
        If EnergyNew.WallType1UValue <> EnergyOld.WallType1UValue Then _
            tempValue &= "B] WallType1UValue - New = " & EnergyNew.WallType1UValue & ", Old =" & EnergyOld.WallType1UValue & vbNewLine

        tempValue &= vbNewLine

        ' The printed label differs from the field name. Anyone searching the message text for the
        ' field name will not find it.
        If EnergyNew.HotWaterInsulationThickness <> EnergyOld.HotWaterInsulationThickness Then _
            tempValue &= "C] CylinderInsulationThickness - New = " & EnergyNew.HotWaterInsulationThickness & ", Old =" & EnergyOld.HotWaterInsulationThickness & vbNewLine

        If EnergyNew.PercentDraughtStripped <> EnergyOld.PercentDraughtStripped Then _
            tempValue &= "D] PercentDraughtStripped - New = " & EnergyNew.PercentDraughtStripped & ", Old =" & EnergyOld.PercentDraughtStripped & vbNewLine

        If EnergyNew.NoOfLowEnergyLights <> EnergyOld.NoOfLowEnergyLights Then _
            tempValue &= "E] NoOfLowEnergyLights - New = " & EnergyNew.NoOfLowEnergyLights & ", Old =" & EnergyOld.NoOfLowEnergyLights & vbNewLine

        If EnergyNew.CylinderStatPresent <> EnergyOld.CylinderStatPresent Then _
            tempValue &= "F] CylinderStat - New = " & EnergyNew.CylinderStatPresent & ", Old =" & EnergyOld.CylinderStatPresent & vbNewLine

        ' A single line covers both the G and H prefixes, because one field carries the heating
        ' control type.
        If EnergyNew.HeatingSystemControlType <> EnergyOld.HeatingSystemControlType Then _
            tempValue &= "G/H] HeatingControls - New = " & EnergyNew.HeatingSystemControlType & ", Old =" & EnergyOld.HeatingSystemControlType & vbNewLine

        tempValue &= vbNewLine

        If EnergyNew.SolarHeatingPresent <> EnergyOld.SolarHeatingPresent Then _
            tempValue &= "N] SolarWaterHeating - New = " & EnergyNew.SolarHeatingPresent & ", Old =" & EnergyOld.SolarHeatingPresent & vbNewLine

        tempValue &= vbNewLine

        ' Area and U-value for window types 1 to 4 are compared separately. A window whose area
        ' and U-value both changed therefore produces two lines.
        If EnergyNew.WindowType1Area <> EnergyOld.WindowType1Area Then _
            tempValue &= "O] WindowType1Area - New = " & EnergyNew.WindowType1Area & ", Old =" & EnergyOld.WindowType1Area & vbNewLine
        If EnergyNew.WindowType1UValue <> EnergyOld.WindowType1UValue Then _
            tempValue &= "O] WindowType1UValue - New = " & EnergyNew.WindowType1UValue & ", Old =" & EnergyOld.WindowType1UValue & vbNewLine
        If EnergyNew.WindowType2Area <> EnergyOld.WindowType2Area Then _
            tempValue &= "O] WindowType2Area - New = " & EnergyNew.WindowType2Area & ", Old =" & EnergyOld.WindowType2Area & vbNewLine
        If EnergyNew.WindowType2UValue <> EnergyOld.WindowType2UValue Then _
            tempValue &= "O] WindowType2UValue - New = " & EnergyNew.WindowType2UValue & ", Old =" & EnergyOld.WindowType2UValue & vbNewLine
        If EnergyNew.WindowType3Area <> EnergyOld.WindowType3Area Then _
            tempValue &= "O] WindowType3Area - New = " & EnergyNew.WindowType3Area & ", Old =" & EnergyOld.WindowType3Area & vbNewLine
        If EnergyNew.WindowType3UValue <> EnergyOld.WindowType3UValue Then _
            tempValue &= "O] WindowType3UValue - New = " & EnergyNew.WindowType3UValue & ", Old =" & EnergyOld.WindowType3UValue & vbNewLine
        If EnergyNew.WindowType4Area <> EnergyOld.WindowType4Area Then _
            tempValue &= "O] WindowType4Area - New = " & EnergyNew.WindowType4Area & ", Old =" & EnergyOld.WindowType4Area & vbNewLine
        If EnergyNew.WindowType4UValue <> EnergyOld.WindowType4UValue Then _
            tempValue &= "O] WindowType4UValue - New = " & EnergyNew.WindowType4UValue & ", Old =" & EnergyOld.WindowType4UValue & vbNewLine

        tempValue &= vbNewLine

        If EnergyNew.PVPresent <> EnergyOld.PVPresent Then _
            tempValue &= "U] Photovoltaics - New = " & EnergyNew.PVPresent & ", Old =" & EnergyOld.PVPresent & vbNewLine

        ' Trim strips the unconditional separator newlines, so InfoMessage is called only when at
        ' least one field differed. The comparison with "" is itself subject to Option Compare
        ' Text.
        If tempValue.Trim() <> "" Then InfoMessage(tempValue)

    End Sub

    ''' <summary>
    ''' Holds one boiler product row, including efficiency, electrical power while firing and not
    ''' firing, an optional hot water store (type, loss, volume, insulation, temperature, heat loss)
    ''' and keep-hot details.
    ''' </summary>
    Public Structure BoilerRecord
        ''' <summary>
        ''' VB Long is 64-bit. BoilerCode and ManufacturerCode use the same type in every product
        ''' record below, so codes copy between them without conversion.
        ''' </summary>
        Public BoilerCode As Long
        Public ManufacturerCode As Long
        Public CurrentManufacturer As String
        Public OriginalManufacturer As String
        Public Brand As String
        Public Model As String
        Public Version As String
        Public ID As String
        Public FirstYearOfManufacture As String
        Public LastYearOfManufacture As String
        Public Fuel As String
        Public MountingPosition As String
        Public ExposureRating As String
        Public MainType As String
        Public Condensing As String
        Public FlueType As String
        Public FanAssistance As String
        ''' <summary>
        ''' Bottom and top of the output power range are stored as two separate Doubles. Nothing
        ''' here enforces bottom &lt;= top.
        ''' </summary>
        Public BoilerPowerBottomOfRange As Double
        Public BoilerPowerTopOfRange As Double
        Public EfficiencyBand As String
        Public EfficiencyClass As String
        Public Efficiency As Double
        Public EfficiencyCategory As String
        Public TestGasForLPG As String
        Public SAPequationUsed As String
        Public Ignition As String
        Public BurnerControl As String
        Public ElectricalPowerBoilerFiring As Double
        Public ElectricalPowerBoilerNotFiring As Double
        Public StoreType As String
        Public StoreLoss As String
        Public SeparateStore As String
        Public StoreVolume As Double
        Public StoreInsulationThickness As Integer
        Public StoreInsulationType As String
        Public StoreTemperature As Integer
        Public StoreHeatLoss As Integer
        Public KeepHotFacility As String
        Public KeepHotTimer As String
        Public KeepHotElectric As Double
        ''' <summary>
        ''' Typed Object, so it accepts any assigned value, including DBNull.Value, without
        ''' conversion. Code reading it must check the runtime type before treating it as a date.
        ''' The same holds for every DateUpdated below.
        ''' </summary>
        Public DateUpdated As Object
    End Structure

    ''' <summary>
    ''' Collects emissions and primary energy as parallel Double pairs per end use: main (two
    ''' systems), secondary, water (two systems plus summer), electricity, CHP fuel, water,
    ''' electricity and boiler. A Field96 value with used emissions and primary energy is held for
    ''' each of PV, MWT and HE. A new end use usually needs both an emissions and a primary energy
    ''' field to keep the pairing.
    ''' </summary>
    Public Structure CO2Record
        Public dblField85TER As Double
        Public dblEmissionsMain As Double
        Public dblEmissionsMain2 As Double
        Public dblPrimaryEnergyMain As Double
        Public dblPrimaryEnergyMain2 As Double
        Public dblField85aTER As Double
        Public dblEmissionsSecondary As Double
        Public dblPrimaryEnergySecondary As Double
        Public dblEmissionsWater As Double
        Public dblEmissionsWater2 As Double
        Public dblPrimaryEnergyWater As Double
        Public dblPrimaryEnergyWater2 As Double
        Public dblEmissionsWaterSummer As Double
        Public dblPrimaryEnergyWaterSummer As Double
        Public dblEmissionsElectricity As Double
        Public dblPrimaryEnergyElectricity As Double
        Public dblLightingEnergy As Double
        ''' <summary>
        ''' These three PV fields follow the same Field96/UsedEmissions/UsedPrimaryEnergy pattern as
        ''' the MWT and HE groups further down.
        ''' </summary>
        Public dblField96PV As Double
        Public dblUsedEmissionsPV As Double
        Public dblUsedPrimaryEnergyPV As Double
        Public dblEfficiency As Double
        Public dblEmissionsCHPfuel As Double
        Public dblPrimaryEnergyCHPfuel As Double
        Public dblEmissionsCHPwater As Double
        Public dblPrimaryEnergyCHPwater As Double
        Public dblEmissionsCHPelectricity As Double
        Public dblPrimaryEnergyCHPelectricity As Double
        Public dblEmissionsCHPboiler As Double
        Public dblPrimaryEnergyCHPboiler As Double
        Public dblField96MWT As Double
        Public dblUsedEmissionsMWT As Double
        Public dblUsedPrimaryEnergyMWT As Double
        Public dblField96HE As Double
        Public dblUsedEmissionsHE As Double
        Public dblUsedPrimaryEnergyHE As Double
    End Structure

    ''' <summary>
    ''' Holds one cogeneration product row. The descriptive fields match BoilerRecord, followed by
    ''' four result sets whose field names end in A, B, C and D.
    ''' </summary>
    Public Structure CogenRecord
        Public BoilerCode As Long
        Public ManufacturerCode As Long
        Public CurrentManufacturer As String
        Public OriginalManufacturer As String
        Public Brand As String
        Public Model As String
        Public Version As String
        Public ID As String
        Public FirstYearOfManufacture As String
        Public LastYearOfManufacture As String
        Public Fuel As String
        Public MainType As String
        Public Condensing As String
        Public FlueType As String
        Public CogenPowerBottomOfRange As Double
        Public CogenPowerTopOfRange As Double
        Public EfficiencyBand As String
        Public EfficiencyClass As String
        Public DHWService As String
        Public DHWStore As String
        Public WaterCirculator As String
        ''' <summary>
        ''' Set A starts here. Each set has the same eleven fields in the same order: plant size
        ''' ratio, annual space and water heat, aux heat, winter and summer efficiency, winter and
        ''' summer electricity, and three day counts. A field added to one set should be added to
        ''' all four.
        ''' </summary>
        Public PlantSizeRatioA As Double
        Public AnnualHeatSpaceHeatingA As Long
        Public AnnualHeatWaterHeatingA As Long
        Public AuxHeatA As Long
        Public WinterEfficiencyA As Double
        Public SummerEfficiencyA As Double
        Public WinterElectricityA As Double
        Public SummerElectricityA As Double
        Public Days16_9A As Integer
        Public Days24_9A As Integer
        Public Days24_16A As Integer
        ''' <summary>
        ''' Set B, same layout as set A.
        ''' </summary>
        Public PlantSizeRatioB As Double
        Public AnnualHeatSpaceHeatingB As Long
        Public AnnualHeatWaterHeatingB As Long
        Public AuxHeatB As Long
        Public WinterEfficiencyB As Double
        Public SummerEfficiencyB As Double
        Public WinterElectricityB As Double
        Public SummerElectricityB As Double
        Public Days16_9B As Integer
        Public Days24_9B As Integer
        Public Days24_16B As Integer
        ''' <summary>
        ''' Set C, same layout as set A.
        ''' </summary>
        Public PlantSizeRatioC As Double
        Public AnnualHeatSpaceHeatingC As Long
        Public AnnualHeatWaterHeatingC As Long
        Public AuxHeatC As Long
        Public WinterEfficiencyC As Double
        Public SummerEfficiencyC As Double
        Public WinterElectricityC As Double
        Public SummerElectricityC As Double
        Public Days16_9C As Integer
        Public Days24_9C As Integer
        Public Days24_16C As Integer
        ''' <summary>
        ''' Set D, same layout as set A.
        ''' </summary>
        Public PlantSizeRatioD As Double
        Public AnnualHeatSpaceHeatingD As Long
        Public AnnualHeatWaterHeatingD As Long
        Public AuxHeatD As Long
        Public WinterEfficiencyD As Double
        Public SummerEfficiencyD As Double
        Public WinterElectricityD As Double
        Public SummerElectricityD As Double
        Public Days16_9D As Integer
        Public Days24_9D As Integer
        Public Days24_16D As Integer
        Public DateUpdated As Object
    End Structure

    ''' <summary>
    ''' Cooker boiler row. It matches BoilerRecord except that it has no mounting, exposure, store
    ''' or keep-hot fields and adds CaseLoss and OutputPower.
    ''' </summary>
    Public Structure CookerBoilerRecord
        Public BoilerCode As Long
        Public ManufacturerCode As Long
        Public CurrentManufacturer As String
        Public OriginalManufacturer As String
        Public Brand As String
        Public Model As String
        Public Version As String
        Public ID As String
        Public FirstYearOfManufacture As String
        Public LastYearOfManufacture As String
        Public Fuel As String
        Public MainType As String
        Public Condensing As String
        Public FlueType As String
        Public FanAssistance As String
        Public BoilerPowerBottomOfRange As Double
        Public BoilerPowerTopOfRange As Double
        Public CaseLoss As Double
        Public OutputPower As Double
        Public EfficiencyBand As String
        Public EfficiencyClass As String
        Public Efficiency As Double
        Public EfficiencyCategory As String
        Public TestGasForLPG As String
        Public SAPequationUsed As String
        Public Ignition As String
        Public BurnerControl As String
        Public ElectricalPowerBoilerFiring As Double
        Public ElectricalPowerBoilerNotFiring As Double
        Public DateUpdated As Object
    End Structure

    ''' <summary>
    ''' One fuel price row, keyed by category and type, with a unit price and a separate additional
    ''' price held as independent Doubles.
    ''' </summary>
    Public Structure FuelPricesRecord
        Public FuelCategory As String
        Public FuelType As String
        Public AdditionalPrice As Double
        Public UnitPrice As Double
        Public DateUpdated As Object
    End Structure

    ''' <summary>
    ''' Mechanical ventilation row holding ten numbered test slots. Fields sharing a suffix across
    ''' NoOfWetRooms, FanSpeedSetting, SFP and HeatExchangerEfficiency describe one test. NoOfTests
    ''' is stored beside them, but nothing in the structure limits which slots are filled.
    ''' </summary>
    Public Structure MVCRecord
        Public BoilerCode As Long
        Public ManufacturerCode As Long
        Public CurrentManufacturer As String
        Public OriginalManufacturer As String
        Public Brand As String
        Public Model As String
        Public Version As String
        Public FirstYearOfManufacture As String
        Public LastYearOfManufacture As String
        Public MainType As String
        Public DuctingType As String
        ''' <summary>
        ''' Plain Integer with no link to the slot fields. Any code pairing it with the _1 to _10
        ''' suffixes has to enforce that itself.
        ''' </summary>
        Public NoOfTests As Integer
        Public NoOfWetRooms_1 As Integer
        Public NoOfWetRooms_2 As Integer
        Public NoOfWetRooms_3 As Integer
        Public NoOfWetRooms_4 As Integer
        Public NoOfWetRooms_5 As Integer
        Public NoOfWetRooms_6 As Integer
        Public NoOfWetRooms_7 As Integer
        Public NoOfWetRooms_8 As Integer
        Public NoOfWetRooms_9 As Integer
        Public NoOfWetRooms_10 As Integer
        Public FanSpeedSetting_1 As String
        Public FanSpeedSetting_2 As String
        Public FanSpeedSetting_3 As String
        Public FanSpeedSetting_4 As String
        Public FanSpeedSetting_5 As String
        Public FanSpeedSetting_6 As String
        Public FanSpeedSetting_7 As String
        Public FanSpeedSetting_8 As String
        Public FanSpeedSetting_9 As String
        Public FanSpeedSetting_10 As String
        Public SFP_1 As Double
        Public SFP_2 As Double
        Public SFP_3 As Double
        Public SFP_4 As Double
        Public SFP_5 As Double
        Public SFP_6 As Double
        Public SFP_7 As Double
        Public SFP_8 As Double
        Public SFP_9 As Double
        Public SFP_10 As Double
        Public HeatExchangerEfficiency_1 As Double
        Public HeatExchangerEfficiency_2 As Double
        Public HeatExchangerEfficiency_3 As Double
        Public HeatExchangerEfficiency_4 As Double
        Public HeatExchangerEfficiency_5 As Double
        Public HeatExchangerEfficiency_6 As Double
        Public HeatExchangerEfficiency_7 As Double
        Public HeatExchangerEfficiency_8 As Double
        Public HeatExchangerEfficiency_9 As Double
        Public HeatExchangerEfficiency_10 As Double
        Public DateUpdated As Object
    End Structure

    ''' <summary>
    ''' Same slot layout as MVCRecord, but Configuration_n replaces NoOfWetRooms_n and there are no
    ''' heat exchanger efficiency fields. Code that handles both types cannot share field access.
    ''' </summary>
    Public Structure MVDRecord
        Public BoilerCode As Long
        Public ManufacturerCode As Long
        Public CurrentManufacturer As String
        Public OriginalManufacturer As String
        Public Brand As String
        Public Model As String
        Public Version As String
        Public FirstYearOfManufacture As String
        Public LastYearOfManufacture As String
        Public MainType As String
        Public DuctingType As String
        Public NoOfTests As Integer
        Public Configuration_1 As Integer
        Public Configuration_2 As Integer
        Public Configuration_3 As Integer
        Public Configuration_4 As Integer
        Public Configuration_5 As Integer
        Public Configuration_6 As Integer
        Public Configuration_7 As Integer
        Public Configuration_8 As Integer
        Public Configuration_9 As Integer
        Public Configuration_10 As Integer
        Public FanSpeedSetting_1 As String
        Public FanSpeedSetting_2 As String
        Public FanSpeedSetting_3 As String
        Public FanSpeedSetting_4 As String
        Public FanSpeedSetting_5 As String
        Public FanSpeedSetting_6 As String
        Public FanSpeedSetting_7 As String
        Public FanSpeedSetting_8 As String
        Public FanSpeedSetting_9 As String
        Public FanSpeedSetting_10 As String
        Public SFP_1 As Double
        Public SFP_2 As Double
        Public SFP_3 As Double
        Public SFP_4 As Double
        Public SFP_5 As Double
        Public SFP_6 As Double
        Public SFP_7 As Double
        Public SFP_8 As Double
        Public SFP_9 As Double
        Public SFP_10 As Double
        Public DateUpdated As Object
    End Structure

    ''' <summary>
    ''' Holds one SFP value for each ducting case (flexible, rigid, none) and two MVHR values split
    ''' by insulated and uninsulated, each as a Double.
    ''' </summary>
    Public Structure MVFRecord
        Public BoilerCode As Long
        Public MainType As String
        Public SFP_Flexible As Double
        Public SFP_Rigid As Double
        Public SFP_None As Double
        Public MVHR_Uninsulated As Double
        Public MVHR_Insulated As Double
        Public DateUpdated As Object
    End Structure
#Region "Manufacturer table"

    ''' <summary>
    ''' Manufacturer contact row. ManufacturerCode has the same name and Long type as the field in
    ''' each product record above.
    ''' </summary>
    Public Structure ManufacturerRecord
        Public ManufacturerCode As Long
        Public Manufacturer As String
        Public Address1 As String
        Public Address2 As String
        Public Address3 As String
        Public Address4 As String
        Public Town As String
        Public County As String
        Public Postcode As String
        Public Country As String
        Public Telephone As String
        Public Internet As String
        Public DateUpdated As Object
    End Structure

#End Region

#Region "Roof Materials table"

    ''' <summary>
    ''' Describes a roof build-up of up to five numbered material and thickness pairs, an Airspace
    ''' flag and the resulting UValue. Thicknesses are Integers, so they cannot hold fractional
    ''' values.
    ''' </summary>
    Public Structure RoofMaterialRecord
        Public Type As String
        Public Material1 As String
        Public Thickness1 As Integer
        Public Material2 As String
        Public Thickness2 As Integer
        Public Material3 As String
        Public Thickness3 As Integer
        Public Material4 As String
        Public Thickness4 As Integer
        Public Material5 As String
        Public Thickness5 As Integer
        ''' <summary>
        ''' Boolean defaults to False in a new structure, so a record built without setting it reads
        ''' as having no airspace.
        ''' </summary>
        Public Airspace As Boolean
        Public UValue As Double
    End Structure

#End Region

End Class
