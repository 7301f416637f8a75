Option Compare Text

Imports System.Data.SqlClient
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs : Inherits SAP2009Calculations

#Region "Special Page"
    ''' <summary>
    ''' Draws the manufacturer and product sections for the product chosen in objData. It reads one
    ''' row from the product table picked by BoilerSelect and one row from a manufacturer table.
    ''' Nothing is drawn unless both rows are found, and the connection opened here is closed at the
    ''' end whenever the method returns normally.
    ''' </summary>
    Private Sub SaveBoilerDetails(ByVal objData As SAP2009Data)

        'get data of the current boiler
        Dim dr As SqlDataReader = Nothing
        '
        'get data of manufacturer of selected boiler
        Dim drM As SqlDataReader = Nothing
        Dim manufacturerTableName As String = Nothing
        '
        Dim n As Integer
        ' Number of air flow rate passes in the heat pump loop: 3 for exhaust air heat pumps, else
        ' 1. The loop counter N is the n declared above, since Visual Basic names are
        ' case-insensitive.
        Dim N1 As Integer

        Dim strFilter As String

        '
        Dim strPlantSizeRatio As String

        ' Stays Nothing when BoilerSelect matches none of the five sources below, and that value
        ' is then passed on to sqlOpenDR as the table name.
        Dim boilerTypeTable As String = Nothing

        'open connection
        Call sqlOpenConnection2()

        '----------------------------------
        'SELECT TYPE OF BOILER DATABASE TO BROWSE

        Select Case objData.BoilerSelect
            Case BOILER_SOURCE_DATABASE_GAS
                boilerTypeTable = "Product_MH_GasOil"
            Case BOILER_SOURCE_DATABASE_SOLID_FUEL
                boilerTypeTable = "Product_MH_SolidFuel"
            Case BOILER_SOURCE_DATABASE_COOKER
                boilerTypeTable = "Product_MH_Cooker"
            Case BOILER_SOURCE_DATABASE_COGEN
                boilerTypeTable = "Product_MH_Cogen"
            Case BOILER_SOURCE_DATABASE_HEAT_PUMP
                boilerTypeTable = "Product_MH_HeatPump"
        End Select

        ' BoilerCode goes into the filter unquoted, so it is matched as a numeric value.
        strFilter = "BoilerCode = " & objData.BoilerCode

        'read data for the selected boiler from boiler database
        If sqlOpenDR(dr, boilerTypeTable, Nothing, strFilter, Nothing, 0, 2) Then

            '-------------------------------------------
            '     BOILER MANUFACTURER

            'open manufacturer database
            manufacturerTableName = "Product_Manufacturer1"

            ' The manufacturer is found through the code stored on the product row, so the product
            ' row has to be read first.
            strFilter = "ManufacturerCode = " & dr.Item("ManufacturerCode")

            ' Product_Manufacturer2 is used only when Product_Manufacturer1 has no row with this
            ' code. The second table is not checked beforehand, so a code found in neither table
            ' leaves the outcome to sqlOpenDR below.
            If Not sqlHasRecords(manufacturerTableName, strFilter) Then  'if no item selected so far, try including one from the other database.
                manufacturerTableName = "Product_Manufacturer2"
            End If

            ' Both the manufacturer and product sections are drawn only inside this block, so a
            ' product whose manufacturer row is not found prints nothing at all. Index numbers in
            ' both sections are zero-padded to six digits: Str(123) gives " 123", Trim makes it
            ' "123", and three zeros give "000123". A code of more than six digits makes the
            ' StrDup count negative, and StrDup rejects that with an exception.
            If sqlOpenDR(drM, manufacturerTableName, Nothing, strFilter, Nothing, 0, 1) Then

                'header
                Call DrawSectionHeading("Manufacturer Details")

                'manufacturer index number
                DrawStringC2("Manufacturer Index Number", StrDup(6 - Len(Trim(Str(drM.Item("ManufacturerCode")))), "0") & drM.Item("ManufacturerCode"), Nothing)
                DrawStringC2("Date Record Last Updated", drM.Item("DateUpdated"), Nothing)

                DrawLine()

                'name
                DrawStringC2("Manufacturer", drM.Item("Manufacturer"), Nothing)

                'address of manufacturer
                DrawString("Address", aCol(1), CType(-1, XFontStyle), 8, False)
                ' Each address part is drawn in the second column only when it is not empty,
                ' because comparing with Nothing treats Nothing as an empty string.
                If drM.Item("Address1") <> Nothing Then DrawStringY(drM.Item("Address1"), aCol(2), CType(-1, XFontStyle), 8, False)
                If drM.Item("Address2") <> Nothing Then DrawStringY(drM.Item("Address2"), aCol(2), CType(-1, XFontStyle), 8, False)
                If drM.Item("Address3") <> Nothing Then DrawStringY(drM.Item("Address3"), aCol(2), CType(-1, XFontStyle), 8, False)
                If drM.Item("Address4") <> Nothing Then DrawStringY(drM.Item("Address4"), aCol(2), CType(-1, XFontStyle), 8, False)
                If drM.Item("Town") <> Nothing Then DrawStringY(drM.Item("Town"), aCol(2), CType(-1, XFontStyle), 8, False)
                If drM.Item("County") <> Nothing Then DrawStringY(drM.Item("County"), aCol(2), CType(-1, XFontStyle), 8, False)
                If drM.Item("Postcode") <> Nothing Then DrawStringY(drM.Item("Postcode"), aCol(2), CType(-1, XFontStyle), 8, False)

                DrawStringC2("Country", drM.Item("Country"), Nothing)

                'telephone
                DrawStringC2("Telephone", drM.Item("Telephone"), Nothing)

                'internet
                DrawString("Internet", aCol(1), CType(-1, XFontStyle), 8, False)
                Call DrawWebLink(drM.Item("Internet"), aCol(2), 8)

                ' Adds vertical space between the end of the manufacturer section and the product
                ' heading.
                intY += 10
                '-----------------------------
                'BOILER TYPE DETAILS
                '-----------------------------

                'header
                Call DrawSectionHeading("Product Details")

                'boiler index number
                DrawStringC2("Product Index Number", StrDup(6 - Len(Trim(Str(dr.Item("BoilerCode")))), "0") & dr.Item("BoilerCode"), Nothing)

                ' The APM version is shown only for package-derived products, and for those the
                ' Boiler Identifier below is hidden, so the two rows never both appear.
                If IsBoilerEfficiencySourcePackage(objData.BoilerSelect) Then
                    DrawStringC2("APM Version Number", dr.Item("APMVersionNumber"), Nothing)
                End If
                DrawStringC2("Date Record Last Updated", dr.Item("DateUpdated"), Nothing)

                DrawLine()

                'product details
                DrawStringC2("Brand Name", dr.Item("Brand"), Nothing)
                DrawStringC2("Model Name", dr.Item("Model"), Nothing)
                DrawStringC2("Model Qualifier", dr.Item("Version"), Nothing)

                'do not show boiler identifier ('alternative name') if products derive from APMs
                If Not (IsBoilerEfficiencySourcePackage(objData.BoilerSelect)) Then
                    'boiler identifier ('alternative name')
                    DrawStringC2("Boiler Identifier", dr.Item("ID"), Nothing)
                End If
                DrawLine()

                'first likely year of boiler manufacture
                DrawStringC2("First Year of Manufacture", dr.Item("FirstYearOfManufacture"), Nothing)

                'last year of boiler manufacture
                DrawStringC2("Last Year of Manufacture", dr.Item("LastYearOfManufacture"), Nothing)

                'data quality
                If objData.BoilerSelect = BOILER_SOURCE_DATABASE_HEAT_PUMP Then
                    ' Data Quality is read only from the heat pump table. The SqlDataReader
                    ' indexer throws IndexOutOfRangeException for a column name the current table
                    ' lacks, so every field read below must exist in the table chosen for that
                    ' branch.
                    DrawStringC2("Data Quality", dr.Item("DataQuality"), Nothing)
                End If
                'main fuel type
                DrawStringC2("Fuel Type", dr.Item("Fuel"), Nothing)

                'boiler details
                Select Case objData.BoilerSelect

                    ' Gas and oil products. CStr throws InvalidCastException on a DBNull value, so
                    ' the columns wrapped in CStr must not be NULL for this row. Optional values
                    ' such as hot water efficiency and electrical power are shown only when above
                    ' zero.
                    Case BOILER_SOURCE_DATABASE_GAS

                        'database gas boiler details

                        'mounting position
                        DrawStringC2("Mounting Position", dr.Item("MountingPosition"), Nothing)

                        'exposure rating
                        DrawStringC2("Exposure Rating", dr.Item("ExposureRating"), Nothing)

                        'boiler type
                        DrawStringC2("Boiler Type", dr.Item("MainType"), Nothing)

                        'condensing
                        DrawStringC2("Condensing", dr.Item("Condensing"), Nothing)

                        'combustion - flue type (flue type  seems to be the major factor in influencing the effiency when different)
                        DrawStringC2("Flue Type", dr.Item("FlueType"), Nothing)

                        'fan assistance
                        DrawStringC2("Fan Assistance", dr.Item("FanAssistance"), Nothing)

                        'output power - bottom ofrange
                        DrawStringC2("Output Power - Bottom of Range (kW)", CStr(dr.Item("BoilerPowerBottomOfRange")), Nothing)

                        'output power - top ofrange
                        DrawStringC2("Output Power - Top of Range (kW)", CStr(dr.Item("BoilerPowerTopOfRange")), Nothing)

                        'seasonal efficiency
                        DrawStringC2("Annual Seasonal Efficiency (%)", CStr(dr.Item("Efficiency")), Nothing)

                        'seasonal efficiency WINTER
                        DrawStringC2("SAP 2009 Winter Seasonal Efficiency (%)", CStr(dr.Item("EfficiencyWinter")), Nothing)

                        'seasonal efficiency SUMER
                        DrawStringC2("SAP 2009 Summer Seasonal Efficiency (%)", CStr(dr.Item("EfficiencySummer")), Nothing)

                        'hot water efficiency
                        If dr.Item("EfficiencyHotWater") > 0 Then DrawStringC2("Hot Water Efficiency (%)", CStr(dr.Item("EfficiencyHotWater")), Nothing)

                        'seasonal efficiency SAP2005
                        DrawStringC2("SAP 2005 Annual Seasonal Efficiency (%)", CStr(dr.Item("EfficiencySAP2005")), Nothing)

                        'efficiency category
                        DrawStringC2("Efficiency Category", dr.Item("EfficiencyCategory"), Nothing)

                        'Test gas for LPG
                        DrawStringC2("Test Gas for LPG", dr.Item("TestGasForLPG"), Nothing)

                        'Test Correction for LPG
                        If dr.Item("TestCorrectionForLPG") <> s_NA Then
                            ' Shown only when the value differs from s_NA.
                            DrawStringC2("Test Correction for LPG", dr.Item("TestCorrectionForLPG"), Nothing)
                        End If

                        'SAP equation used
                        DrawStringC2("SAP Equation Used for Calculating Boiler Efficiency", dr.Item("SAPequationUsed"), Nothing)

                        'permanent pilot light
                        DrawStringC2("Permanent Pilot Light", dr.Item("Ignition"), Nothing)

                        'burner control
                        DrawStringC2("Burner Control", dr.Item("BurnerControl"), Nothing)

                        'electrical power in firing mode
                        If dr.Item("ElectricalPowerBoilerFiring") > 0 Then DrawStringC2("Electrical Power while Boiler is Firing (W)", CStr(dr.Item("ElectricalPowerBoilerFiring")), Nothing)

                        'electrical power in standby mode
                        If dr.Item("ElectricalPowerBoilerNotFiring") > 0 Then DrawStringC2("Electrical Power while Boiler is Not Firing (W)", CStr(dr.Item("ElectricalPowerBoilerNotFiring")), Nothing)

                        'heat storage details
                        If dr.Item("StoreType") <> DistributionLossSource_Unknown Then
                            'header
                            DrawLine()
                            ' Storage rows appear only when StoreType differs from
                            ' DistributionLossSource_Unknown. Within this block, the solar volume
                            ' and heat loss rate are still shown only when above zero.
                            DrawStringY("Hot Water Storage (for Storage Combi Boilers and CPSUs)", aCol(1), XFontStyle.Bold, 8, False)

                            'store type
                            DrawStringC2("Store Type", dr.Item("StoreType"), Nothing)

                            'store loss in test
                            DrawStringC2("Store Loss in Test", CStr(dr.Item("StoreLoss")), Nothing)

                            '???? no equivalent in SAP 2012 table 2b
                            'separate store
                            DrawStringC2("Separate Store", dr.Item("SeparateStore"), Nothing)

                            '???? no equivalent in SAP 2012 table 2b
                            'store volume
                            DrawStringC2("Store Volume (litres)", CStr(dr.Item("StoreVolume")), Nothing)  '??? redundant CPSU store volume??? - storage combi shouldn't show it appearance in table is down to store loss factor that is applicable to CPSU
                            'solar store volume
                            If dr.Item("StoreSolarVolume") > 0 Then DrawStringC2("Solar Store Volume (litres)", CStr(dr.Item("StoreSolarVolume")), Nothing)

                            'store insulation thickness
                            DrawStringC2("Store Insulation Thickness (mm)", CStr(dr.Item("StoreInsulationThickness")), Nothing)

                            'Store insulation type
                            DrawStringC2("Store Insulation Type", CStr(dr.Item("StoreInsulationType")), Nothing)

                            'store temperature
                            DrawStringC2("Store Temperature (°C)", CStr(dr.Item("StoreTemperature")), Nothing)
                            '??? store temp instead of CH flow et al?????
                            '???? presumably includes standing charge loss for CPSU, although store loss determined elsewhere

                            'store heat loss rate
                            If dr.Item("StoreHeatLoss") > 0 Then DrawStringC2("Store Heat Loss Rate (W)", CStr(dr.Item("StoreHeatLoss")), Nothing)

                        End If

                        ' Under Option Compare Text this comparison is case-insensitive, so "none"
                        ' or "NONE" also hide the hot water test rows.
                        If dr.Item("SeparateDHWTests") <> "None" Then
                            DrawLine()
                            DrawStringY("Hot Water Tests (for Combi Boilers)", aCol(1), XFontStyle.Bold, 8, False)

                            'separate hw test details
                            DrawStringC2("Separate DHW Tests", dr.Item("SeparateDHWTests"), Nothing)
                            DrawStringC2("Fuel Input Energy for HW Test 1 (kWh/day)", CStr(dr.Item("FuelEnergyHW_Test1")), Nothing)
                            DrawStringC2("Electrical Input Energy for HW Test 1 (kWh/day)", CStr(dr.Item("ElectricalEnergyHW_Test1")), Nothing)
                            DrawStringC2("Rejected Energy for HW Test 1 (kWh/day)", CStr(dr.Item("RejectedEnergyHW_Test1")), Nothing)
                            DrawStringC2("Storage Loss Factor F1 (kWh/day)", CStr(dr.Item("StorageLossFactor_F1")), Nothing)
                            DrawStringC2("Fuel Input Energy for HW Test 2 (kWh/day)", CStr(dr.Item("FuelEnergyHW_Test2")), Nothing)
                            DrawStringC2("Electrical Input Energy for HW Test 2 (kWh/day)", CStr(dr.Item("ElectricalEnergyHW_Test2")), Nothing)
                            DrawStringC2("Rejected Energy for HW Test 2 (kWh/day)", CStr(dr.Item("RejectedEnergyHW_Test2")), Nothing)
                            DrawStringC2("Storage Loss Factor F2 (kWh/day)", CStr(dr.Item("StorageLossFactor_F2")), Nothing)
                            DrawStringC2("Rejected Factor F3 (lites)", CStr(dr.Item("StorageLossFactor_F3")), Nothing)
                        End If

                        'Keep hot facilty details
                        If dr.Item("KeepHotFacility") <> DistributionLossSource_Unknown Then
                            ' Keep-hot rows use the same unknown test as the storage rows, and the
                            ' heater power line is dropped when its value is zero or less.
                            DrawLine()
                            DrawStringY("Keep-Hot Facility (for Combi Boilers)", aCol(1), XFontStyle.Bold, 8, False)

                            'Keep hot facility
                            DrawStringC2("Keep-Hot Facility", dr.Item("KeepHotFacility"), Nothing)

                            'Keep hot timer 
                            DrawStringC2("Keep-Hot Timer", dr.Item("KeepHotTimer"), Nothing)

                            'Keep hot electric power
                            If dr.Item("KeepHotElectric") > 0 Then DrawStringC2("Keep-Hot Electric Heater Power Rating (W)", CStr(dr.Item("KeepHotElectric")), Nothing)

                        End If

                    ' Solid fuel has no condensing, LPG or storage rows, and its efficiency row is
                    ' labelled for SAP 2009 only.
                    Case BOILER_SOURCE_DATABASE_SOLID_FUEL

                        'database solid fuel boiler details

                        'boiler type
                        DrawStringC2("Boiler Type", dr.Item("MainType"), Nothing)

                        'Cominbustion - flue type
                        DrawStringC2("Flue Type", dr.Item("FlueType"), Nothing)

                        'fan assistance
                        DrawStringC2("Fan Assistance", dr.Item("FanAssistance"), Nothing)

                        'fuel feed
                        DrawStringC2("Fuel Feed", dr.Item("FuelFeed"), Nothing)

                        'output power - bottom of range
                        DrawStringC2("Output Power - Bottom of Range (kW)", CStr(dr.Item("BoilerPowerBottomOfRange")), Nothing)

                        'output power - top of range
                        DrawStringC2("Output Power - Top of Range (kW)", CStr(dr.Item("BoilerPowerTopOfRange")), Nothing)

                        'output power - at minimum burn rate
                        DrawStringC2("Output Power - At Minimum Burn Rate (kW)", CStr(dr.Item("BoilerPowerMinimumBurnRate")), Nothing)

                        'seasonal efficiency
                        DrawStringC2("SAP 2009 Seasonal Efficiency (%)", CStr(dr.Item("Efficiency")), Nothing)

                        'efficiency category
                        DrawStringC2("Efficiency Category", dr.Item("EfficiencyCategory"), Nothing)

                        'measured fuel input at nominal output power
                        DrawStringC2("Measured Fuel Input at Nominal Output Power (kW)", CStr(dr.Item("FuelInputFull")), Nothing)

                        'measured heat to water at nominal output power
                        DrawStringC2("Measured Heat to Water at Nominal Output Power (kW)", CStr(dr.Item("HeatOutputWaterFull")), Nothing)

                        'measured heat to room at nominal output power
                        DrawStringC2("Measured Heat to Room at Nominal Output Power (kW)", CStr(dr.Item("HeatOutputRoomFull")), Nothing)

                        'measured fuel input at part output power
                        DrawStringC2("Measured Fuel Input at Part Output Power (kW)", CStr(dr.Item("FuelInputPartial")), Nothing)

                        'measured heat to water at part output power
                        DrawStringC2("Measured Heat to Water at Part Output Power (kW)", CStr(dr.Item("HeatOutputWaterPartial")), Nothing)

                        'measured heat to room at part output power
                        DrawStringC2("Measured Heat to Room at Part Output Power (kW)", CStr(dr.Item("HeatOutputRoomPartial")), Nothing)

                        'Part load efficency test method
                        DrawStringC2("Part-Load Efficiency Test Method", dr.Item("PLEtestMethod"), Nothing)

                        'Burner Control
                        DrawStringC2("Burner Control", dr.Item("BurnerControl"), Nothing)

                        'electrical power in firing mode
                        If dr.Item("ElectricalPowerBoilerFiring") > 0 Then DrawStringC2("Electrical Power while Boiler is Firing (W)", CStr(dr.Item("ElectricalPowerBoilerFiring")), Nothing)

                        'electrical power in standby mode
                        If dr.Item("ElectricalPowerBoilerNotFiring") > 0 Then DrawStringC2("Electrical Power while Boiler is Not Firing (W)", CStr(dr.Item("ElectricalPowerBoilerNotFiring")), Nothing)

                        'ventilation rate
                        DrawStringC2("Additional Ventilation Rate (m³/h)", CStr(dr.Item("VentilationRate")), Nothing)

                    ' Cooker boilers repeat most of the gas rows but also read CaseLoss and
                    ' OutputPower. They have no LPG test correction, storage, hot water test or
                    ' keep-hot rows.
                    Case BOILER_SOURCE_DATABASE_COOKER

                        'heating is provided by a cooker boiler feeding into the central heating system

                        'product type
                        DrawStringC2("Product Type", dr.Item("MainType"), Nothing)

                        'condensing
                        DrawStringC2("Condensing", dr.Item("Condensing"), Nothing)

                        'combustion - flue type
                        DrawStringC2("Flue Type", dr.Item("FlueType"), Nothing)

                        'fan assistance
                        DrawStringC2("Fan Assistance", dr.Item("FanAssistance"), Nothing)

                        'output power - bottom of range
                        DrawStringC2("Output Power - Bottom of Range (kW)", CStr(dr.Item("BoilerPowerBottomOfRange")), Nothing)

                        'output power - top of range
                        DrawStringC2("Output Power - Top of Range (kW)", CStr(dr.Item("BoilerPowerTopOfRange")), Nothing)

                        'case loss at full output
                        DrawStringC2("Case Loss at Full Output (kW)", CStr(dr.Item("CaseLoss")), Nothing)

                        'full output power
                        DrawStringC2("Full Output Power (kW)", CStr(dr.Item("OutputPower")), Nothing)

                        'seasonal efficiency
                        DrawStringC2("Annual Seasonal Efficiency (%)", CStr(dr.Item("Efficiency")), Nothing)

                        'seasonal efficiency WINTER
                        DrawStringC2("SAP 2009 Winter Seasonal Efficiency (%)", CStr(dr.Item("EfficiencyWinter")), Nothing)

                        'seasonal efficiency SUMMER
                        DrawStringC2("SAP 2009 Summer Seasonal Efficiency (%)", CStr(dr.Item("EfficiencySummer")), Nothing)

                        'hot water efficiency
                        If dr.Item("EfficiencyHotWater") > 0 Then DrawStringC2("Hot Water Efficiency (%)", CStr(dr.Item("EfficiencyHotWater")), Nothing)

                        'seasonal efficiency SAP2005
                        DrawStringC2("SAP 2005 Annual Seasonal Efficiency (%)", CStr(dr.Item("EfficiencySAP2005")), Nothing)

                        'efficiency category
                        DrawStringC2("Efficiency Category", dr.Item("EfficiencyCategory"), Nothing)

                        'test gas for LPG
                        DrawStringC2("Test Gas for LPG", dr.Item("TestGasForLPG"), Nothing)

                        'SAP equation used
                        DrawStringC2("SAP Equation Used for Calculating Boiler Efficiency", dr.Item("SAPequationUsed"), Nothing)

                        'permanent pilot light
                        DrawStringC2("Permanent Pilot Light", dr.Item("Ignition"), Nothing)

                        'burner control
                        DrawStringC2("Burner Control", dr.Item("BurnerControl"), Nothing)

                        'electrical power in firing mode
                        If dr.Item("ElectricalPowerBoilerFiring") > 0 Then DrawStringC2("Electrical Power while Boiler is Firing (W)", CStr(dr.Item("ElectricalPowerBoilerFiring")), Nothing)

                        'electrical power in standby mode
                        If dr.Item("ElectricalPowerBoilerNotFiring") > 0 Then DrawStringC2("Electrical Power while Boiler is Not Firing (W)", CStr(dr.Item("ElectricalPowerBoilerNotFiring")), Nothing)

                    ' Cogeneration. ServiceProvision picks the blocks: "Space heating only" hides
                    ' water heating, "Water heating only" hides space heating, and any other value
                    ' shows both. The comparisons are case-insensitive.
                    Case BOILER_SOURCE_DATABASE_COGEN

                        'condensing
                        DrawStringC2("Condensing", dr.Item("Condensing"), Nothing)

                        'combustion - flue type
                        DrawStringC2("Flue Type", dr.Item("FlueType"), Nothing)

                        'Service provision
                        DrawStringC2("Service Provision", dr.Item("ServiceProvision"), Nothing)

                        'hot water vessel
                        DrawStringC2("Hot Water Storage Vessel", dr.Item("HWVessel"), Nothing)

                        If dr.Item("ServiceProvision") <> "Space heating only" Then
                            DrawStringC2("Water Heating Efficiency (Test Schedule 2)", dr.Item("EfficiencyWaterHeating_2"), Nothing)
                            DrawStringC2("Specific Electricity Consumed (Test Schedule 2)", dr.Item("ElectricityUsed_2"), Nothing)
                            DrawStringC2("Water Heating Efficiency (Test Schedule 3)", dr.Item("EfficiencyWaterHeating_3"), Nothing)
                            DrawStringC2("Specific Electricity Consumed (Test Schedule 3)", dr.Item("ElectricityUsed_3"), Nothing)
                        End If
                        If dr.Item("ServiceProvision") <> "Water heating only" Then
                            'output power - bottom of range in kW
                            DrawStringC2("Output Power - Bottom of Range (kW)", CStr(dr.Item("CogenPowerBottomOfRange")), Nothing)

                            'output power - top of range in kW
                            DrawStringC2("Output Power - Top of Range (kW)", CStr(dr.Item("CogenPowerTopOfRange")), Nothing)

                            'heating duration
                            DrawStringC2("Heating Duration", dr.Item("HeatingDuration"), Nothing)

                            'separate circulator
                            DrawStringC2("Separate Circulator", dr.Item("SeparateCirculator"), Nothing)

                            'number of plant size ratios
                            DrawStringC2("Number of Plant Size Ratios", CStr(dr.Item("TotalPlantSizeRatios")), Nothing)

                            'plant size ratios details
                            For i = 1 To dr.Item("TotalPlantSizeRatios")

                                'alternative headers for each scheduled test inc. AFR and PSR letters
                                strPlantSizeRatio = Chr(64 + i)

                                'plant size ratio
                                DrawLine()
                                ' Chr(64 + i) turns the ratio number into a letter, 1 to "A" and 2
                                ' to "B", and that letter completes the column names, e.g.
                                ' PlantSizeRatio_B. A count of zero or less skips the loop.
                                DrawString("Plant Size Ratio " & strPlantSizeRatio, aCol(1), XFontStyle.Underline, 8, False)
                                DrawStringY(dr.Item("PlantSizeRatio_" & strPlantSizeRatio), aCol(2), XFontStyle.Regular, 8, False)

                                'efficiency
                                DrawStringC2("Space Heating Thermal Efficiency (%)", dr.Item("Efficiency_" & strPlantSizeRatio), Nothing)

                                'electrical power consumed during test
                                DrawStringC2("Specific Electricity Consumed", dr.Item("Electricity_" & strPlantSizeRatio), Nothing)

                            Next i
                        End If

                    ' Heat pumps. Per the note below, rows may also be electric heaters without
                    ' vessel or flow rate data, so those rows depend on HWVessel and
                    ' ServiceProvision.
                    Case BOILER_SOURCE_DATABASE_HEAT_PUMP

                        'NOTE: at the time when the first category of data is recorded the database contains also electrical heaters
                        'and these items do not necesseraly require water storage vessel or flow rates feature.

                        'emitter type
                        DrawStringC2("Space Heating Emitter Type", dr.Item("EmitterType"), Nothing)

                        'combustion - flue type
                        DrawStringC2("Flue Type", dr.Item("FlueType"), Nothing)

                        'heat source
                        DrawStringC2("Heat Source", dr.Item("HeatSource"), Nothing)

                        'Service provision
                        DrawStringC2("Service Provision", dr.Item("ServiceProvision"), Nothing)

                        'hot water vessel
                        DrawStringC2("Hot Water Storage Vessel", dr.Item("HWVessel"), Nothing)

                        'Vessel volume
                        If dr.Item("HWVessel") <> "Separate, unspecified" And dr.Item("HWVessel") <> "None" Then
                            ' Volume, heat loss and exchanger area appear only when HWVessel is
                            ' neither "Separate, unspecified" nor "None", compared
                            ' case-insensitively.
                            DrawStringC2("Hot Water Storage Vessel Volume (litres)", dr.Item("VesselVolume"), Nothing)
                            DrawStringC2("Declared Vessel Heat Loss", dr.Item("VesselHeatLoss"), Nothing)
                            DrawStringC2("Minimum Vessel Heat Exchanger Area (m²)", dr.Item("VesselHeatExchangerArea"), Nothing)
                        End If
                        'water haating efficiency and electricity consumed - takes place for heat pumps which are water heater
                        If dr.Item("ServiceProvision") <> "Space heating only" Then
                            DrawStringC2("Water Heating Efficiency (Test Schedule 2)", dr.Item("EfficiencyWaterHeating_2"), Nothing)
                            DrawStringC2("Specific Electricity Consumed (Test Schedule 2)", dr.Item("ElectricityUsed_2"), Nothing)
                            DrawStringC2("Water Heating Efficiency (Test Schedule 3)", dr.Item("EfficiencyWaterHeating_3"), Nothing)
                            DrawStringC2("Specific Electricity Consumed (Test Schedule 3)", dr.Item("ElectricityUsed_3"), Nothing)
                        End If

                        'thsi statment is true for any cases expect dedicated DHW pumps (code 5) and electric storgae heaters (codes 11,12,13 and 14)
                        If dr.Item("ServiceProvision") <> "Water heating only" Then
                            'reversible
                            DrawStringC2("Reversible", dr.Item("Reversible"), Nothing)

                            'eer in cooling mode
                            If dr.Item("EER") > 0 Then DrawStringC2("Energy Efficiency Ratio in Cooling Mode", CStr(dr.Item("EER")), Nothing)

                            'maximum output
                            DrawStringC2("Maximum Output (kW)", dr.Item("MaximumOutput"), Nothing)

                            'heating duration
                            DrawStringC2("Heating Duration", dr.Item("HeatingDuration"), Nothing)

                            'compensator effect
                            DrawStringC2("Weather/Enhanced Load Compensator Inc. in Results", dr.Item("CompensatorEffect"), Nothing)

                            'separate circulator
                            DrawStringC2("Separate Circulator", dr.Item("SeparateCirculator"), Nothing)

                            ' Exhaust air heat pumps carry three sets of results, one per air flow
                            ' rate, and other heat pumps carry a single set. The choice rests on
                            ' Contains applied to HeatSource with "Exhaust air", and the same test
                            ' is repeated inside the loops.
                            If Contains(dr.Item("HeatSource"), "Exhaust air") Then
                                N1 = 3 'three schedules
                                'number of flow rates
                                DrawStringC2("Number of Air Flow Rates", dr.Item("TotalAirFlowRates"), Nothing)
                            Else
                                N1 = 1     'normally, i.e., not exhaust air heat pump - but one schedule only
                            End If

                            'number of plant size ratios
                            DrawStringC2("Number of Plant Size Ratios", dr.Item("TotalPlantSizeRatios"), Nothing)

                            'plant size ratios details   'every outer loop gooes through all plant size ratios
                            For N = 1 To N1
                                '
                                If Contains(dr.Item("HeatSource"), "Exhaust air") Then
                                    'next alternative header - just the number
                                    DrawThickLine()
                                    ' Air flow rate columns are numbered by the pass, e.g. N = 2
                                    ' reads AirFlowRate_2.
                                    DrawString("Air Flow Rate " & N, aCol(1), XFontStyle.Bold, 8, False)
                                    DrawStringY(dr.Item("AirFlowRate_" & N), aCol(2), XFontStyle.Regular, 8, False)
                                End If


                                For i = 1 To dr.Item("TotalPlantSizeRatios")
                                    'alternative headers for each scheduled test inc. AFR and PSR letters
                                    strPlantSizeRatio = Chr(64 + i)

                                    'plant size ratio
                                    DrawLine()
                                    DrawString("Plant Size Ratio " & strPlantSizeRatio, aCol(1), XFontStyle.Underline, 8, False)
                                    ' The column name is the ratio letter followed by the flow
                                    ' rate pass, e.g. i = 2 and N = 3 read PlantSizeRatio_B3. For
                                    ' other heat pumps N is always 1, so only the columns ending
                                    ' in 1 are read.
                                    DrawStringY(dr.Item("PlantSizeRatio_" & strPlantSizeRatio & N), aCol(2), XFontStyle.Regular, 8, False)

                                    'efficiency
                                    DrawStringC2("Space Heating Thermal Efficiency (%)", dr.Item("Efficiency_" & strPlantSizeRatio & N), Nothing)

                                    'electrical power consumed during test
                                    If dr.Item("Electricity_" & strPlantSizeRatio & N) <> 0 Then DrawStringC2("Specific Electricity Consumed", dr.Item("Electricity_" & strPlantSizeRatio & N), Nothing)
                                    'running hours displayed for exhoust air data case only
                                    If Contains(dr.Item("HeatSource"), "Exhaust air") Then DrawStringC2("Running Hours per Year", dr.Item("Hours_" & strPlantSizeRatio & N), Nothing)

                                Next i

                            Next N

                        End If

                End Select

                ' drM is closed only when it was opened, while dr below is closed even when the
                ' manufacturer was not found.
                Call sqlCloseDR(drM)

            End If
            Call sqlCloseDR(dr)

        End If
        'close connection
        Call sqlCloseConnection2()

    End Sub

#End Region

End Class
