namespace Lifespan.RdSAP2009_991WS {
    using System.Diagnostics;
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.450")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://lifespansap.com/PPC/WebService/TransferData_Energy")]
    public partial class RdSAP2009Data {
        
        private long propertyCodeField;
        
        private long energyCodeField;
        
        private double tERValueField;
        
        private double tERRatingField;
        
        private double dERValueField;
        
        private double dERratingField;
        
        private double eIValueField;
        
        private int eIRatingField;
        
        private string eIBandField;
        
        private double sAPValueField;
        
        private int sAPratingField;
        
        private string sAPBandField;
        
        private double rHISpaceHeatingField;
        
        private double rHIWaterHeatingField;
        
        private double cO2EmissionsField;
        
        private double cO2EmissionsM2Field;
        
        private double cO2EmissionsKGField;
        
        private double primaryEnergyField;
        
        private double primaryEnergyM2Field;
        
        private double energyCostField;
        
        private double energyCostM2Field;
        
        private string sAPversionField;
        
        private string sAPSystemField;
        
        private object surveyDateField;
        
        private string competencyField;
        
        private int rPDField;
        
        private long addenda1Field;
        
        private long addenda2Field;
        
        private long addenda3Field;
        
        private long addenda4Field;
        
        private long addenda5Field;
        
        private long addenda6Field;
        
        private long addenda7Field;
        
        private long addenda8Field;
        
        private long addenda9Field;
        
        private long addenda10Field;
        
        private string regionField;
        
        private string region2Field;
        
        private string transactionTypeField;
        
        private string dwellingType1Field;
        
        private string dwellingType2Field;
        
        private string dwellingType3Field;
        
        private bool welshEPCField;
        
        private bool scotlandCRField;
        
        private bool scotlandERField;
        
        private string ageBandMainField;
        
        private string ageBandExtensionField;
        
        private string ageBandExtension2Field;
        
        private string ageBandExtension3Field;
        
        private string ageBandExtension4Field;
        
        private string ageBandRoofField;
        
        private string ageBandRoofExtensionField;
        
        private string ageBandRoofExtension2Field;
        
        private string ageBandRoofExtension3Field;
        
        private string ageBandRoofExtension4Field;
        
        private int noOfOpenChimneysField;
        
        private int noOfRoomsField;
        
        private int noOfHeatedRoomsField;
        
        private string conservatoryTypeField;
        
        private string ventilationTypeField;
        
        private string terrainTypeField;
        
        private int noOfStoreysField;
        
        private int noOfStoreysExtensionField;
        
        private int noOfStoreysExtension2Field;
        
        private int noOfStoreysExtension3Field;
        
        private int noOfStoreysExtension4Field;
        
        private int noOfLightsField;
        
        private int noOfLELField;
        
        private int lELPercentageField;
        
        private bool fixedAirConditioningPresentField;
        
        private string wallConstructionMainField;
        
        private string wallInsulationMainField;
        
        private bool wallUValueKnownMainField;
        
        private double wallUValueMainField;
        
        private string wallUValueEvidenceMainField;
        
        private string wallInsulationThicknessMainField;
        
        private string wallInsulationEvidenceMainField;
        
        private bool wallThicknessKnownMainField;
        
        private double wallThicknessMainField;
        
        private bool wallDryLiningPresentMainField;
        
        private string wallConstructionAltField;
        
        private string wallInsulationAltField;
        
        private bool wallUValueKnownAltField;
        
        private double wallUValueAltField;
        
        private string wallUValueEvidenceAltField;
        
        private string wallInsulationThicknessAltField;
        
        private string wallInsulationEvidenceAltField;
        
        private bool wallThicknessKnownAltField;
        
        private double wallThicknessAltField;
        
        private double wallAreaAltField;
        
        private bool wallDryLiningPresentAltField;
        
        private bool wallShelteredAltField;
        
        private string wallConstructionExtensionField;
        
        private string wallInsulationExtensionField;
        
        private bool wallUValueKnownExtensionField;
        
        private double wallUValueExtensionField;
        
        private string wallUValueEvidenceExtensionField;
        
        private string wallInsulationThicknessExtensionField;
        
        private string wallInsulationEvidenceExtensionField;
        
        private bool wallThicknessKnownExtensionField;
        
        private double wallThicknessExtensionField;
        
        private bool wallDryLiningPresentExtensionField;
        
        private string wallConstructionExtensionAltField;
        
        private string wallInsulationExtensionAltField;
        
        private bool wallUValueKnownExtensionAltField;
        
        private double wallUValueExtensionAltField;
        
        private string wallUValueEvidenceExtensionAltField;
        
        private string wallInsulationThicknessExtensionAltField;
        
        private string wallInsulationEvidenceExtensionAltField;
        
        private bool wallThicknessKnownExtensionAltField;
        
        private double wallThicknessExtensionAltField;
        
        private bool wallDryLiningPresentExtensionAltField;
        
        private double wallAreaExtensionAltField;
        
        private string wallConstructionExtension2Field;
        
        private string wallInsulationExtension2Field;
        
        private bool wallUValueKnownExtension2Field;
        
        private double wallUValueExtension2Field;
        
        private string wallUValueEvidenceExtension2Field;
        
        private string wallInsulationThicknessExtension2Field;
        
        private string wallInsulationEvidenceExtension2Field;
        
        private bool wallThicknessKnownExtension2Field;
        
        private double wallThicknessExtension2Field;
        
        private bool wallDryLiningPresentExtension2Field;
        
        private string wallConstructionExtension2AltField;
        
        private string wallInsulationExtension2AltField;
        
        private bool wallUValueKnownExtension2AltField;
        
        private double wallUValueExtension2AltField;
        
        private string wallUValueEvidenceExtension2AltField;
        
        private string wallInsulationThicknessExtension2AltField;
        
        private string wallInsulationEvidenceExtension2AltField;
        
        private bool wallThicknessKnownExtension2AltField;
        
        private double wallThicknessExtension2AltField;
        
        private bool wallDryLiningPresentExtension2AltField;
        
        private double wallAreaExtension2AltField;
        
        private string wallConstructionExtension3Field;
        
        private string wallInsulationExtension3Field;
        
        private bool wallUValueKnownExtension3Field;
        
        private double wallUValueExtension3Field;
        
        private string wallUValueEvidenceExtension3Field;
        
        private string wallInsulationThicknessExtension3Field;
        
        private string wallInsulationEvidenceExtension3Field;
        
        private bool wallThicknessKnownExtension3Field;
        
        private double wallThicknessExtension3Field;
        
        private bool wallDryLiningPresentExtension3Field;
        
        private string wallConstructionExtension3AltField;
        
        private string wallInsulationExtension3AltField;
        
        private bool wallUValueKnownExtension3AltField;
        
        private double wallUValueExtension3AltField;
        
        private string wallUValueEvidenceExtension3AltField;
        
        private string wallInsulationThicknessExtension3AltField;
        
        private string wallInsulationEvidenceExtension3AltField;
        
        private bool wallThicknessKnownExtension3AltField;
        
        private double wallThicknessExtension3AltField;
        
        private bool wallDryLiningPresentExtension3AltField;
        
        private double wallAreaExtension3AltField;
        
        private string wallConstructionExtension4Field;
        
        private string wallInsulationExtension4Field;
        
        private bool wallUValueKnownExtension4Field;
        
        private double wallUValueExtension4Field;
        
        private string wallUValueEvidenceExtension4Field;
        
        private string wallInsulationThicknessExtension4Field;
        
        private string wallInsulationEvidenceExtension4Field;
        
        private bool wallThicknessKnownExtension4Field;
        
        private double wallThicknessExtension4Field;
        
        private bool wallDryLiningPresentExtension4Field;
        
        private string wallConstructionExtension4AltField;
        
        private string wallInsulationExtension4AltField;
        
        private bool wallUValueKnownExtension4AltField;
        
        private double wallUValueExtension4AltField;
        
        private string wallUValueEvidenceExtension4AltField;
        
        private string wallInsulationThicknessExtension4AltField;
        
        private string wallInsulationEvidenceExtension4AltField;
        
        private bool wallThicknessKnownExtension4AltField;
        
        private double wallThicknessExtension4AltField;
        
        private bool wallDryLiningPresentExtension4AltField;
        
        private double wallAreaExtension4AltField;
        
        private string windowAreaMainField;
        
        private bool doubleGlazingMultipleMainField;
        
        private int doubleGlazingPercentageMainField;
        
        private bool doubleGlazingValuesKnownField;
        
        private double doubleGlazingUValueField;

        private double doubleGlazingGValueField;
        
        private string doubleGlazingSourceField;
        
        private string doubleGlazingTypeMainField;
        
        private string doubleGlazingInstalledMainField;
        
        private string windowLocation1Field;
        
        private string windowLocation2Field;
        
        private string windowLocation3Field;
        
        private string windowLocation4Field;
        
        private string windowLocation5Field;
        
        private string windowLocation6Field;
        
        private string windowLocation7Field;
        
        private string windowLocation8Field;
        
        private string windowLocation9Field;
        
        private string windowLocation10Field;
        
        private string windowLocation11Field;
        
        private string windowLocation12Field;
        
        private string windowOrientation1Field;
        
        private string windowOrientation2Field;
        
        private string windowOrientation3Field;
        
        private string windowOrientation4Field;
        
        private string windowOrientation5Field;
        
        private string windowOrientation6Field;
        
        private string windowOrientation7Field;
        
        private string windowOrientation8Field;
        
        private string windowOrientation9Field;
        
        private string windowOrientation10Field;
        
        private string windowOrientation11Field;
        
        private string windowOrientation12Field;
        
        private bool doubleGlazingValuesKnown1Field;
        
        private bool doubleGlazingValuesKnown2Field;
        
        private bool doubleGlazingValuesKnown3Field;
        
        private bool doubleGlazingValuesKnown4Field;
        
        private bool doubleGlazingValuesKnown5Field;
        
        private bool doubleGlazingValuesKnown6Field;
        
        private bool doubleGlazingValuesKnown7Field;
        
        private bool doubleGlazingValuesKnown8Field;
        
        private bool doubleGlazingValuesKnown9Field;
        
        private bool doubleGlazingValuesKnown10Field;
        
        private bool doubleGlazingValuesKnown11Field;
        
        private bool doubleGlazingValuesKnown12Field;
        
        private double doubleGlazingUValue1Field;
        
        private double doubleGlazingUValue2Field;
        
        private double doubleGlazingUValue3Field;
        
        private double doubleGlazingUValue4Field;
        
        private double doubleGlazingUValue5Field;
        
        private double doubleGlazingUValue6Field;
        
        private double doubleGlazingUValue7Field;
        
        private double doubleGlazingUValue8Field;
        
        private double doubleGlazingUValue9Field;
        
        private double doubleGlazingUValue10Field;
        
        private double doubleGlazingUValue11Field;
        
        private double doubleGlazingUValue12Field;
        
        private double doubleGlazingGValue1Field;
        
        private double doubleGlazingGValue2Field;
        
        private double doubleGlazingGValue3Field;
        
        private double doubleGlazingGValue4Field;
        
        private double doubleGlazingGValue5Field;
        
        private double doubleGlazingGValue6Field;
        
        private double doubleGlazingGValue7Field;
        
        private double doubleGlazingGValue8Field;
        
        private double doubleGlazingGValue9Field;
        
        private double doubleGlazingGValue10Field;
        
        private double doubleGlazingGValue11Field;
        
        private double doubleGlazingGValue12Field;
        
        private string doubleGlazingSource1Field;
        
        private string doubleGlazingSource2Field;
        
        private string doubleGlazingSource3Field;
        
        private string doubleGlazingSource4Field;
        
        private string doubleGlazingSource5Field;
        
        private string doubleGlazingSource6Field;
        
        private string doubleGlazingSource7Field;
        
        private string doubleGlazingSource8Field;
        
        private string doubleGlazingSource9Field;
        
        private string doubleGlazingSource10Field;
        
        private string doubleGlazingSource11Field;
        
        private string doubleGlazingSource12Field;
        
        private string windowType1Field;
        
        private string windowType2Field;
        
        private string windowType3Field;
        
        private string windowType4Field;
        
        private string windowType5Field;
        
        private string windowType6Field;
        
        private string windowType7Field;
        
        private string windowType8Field;
        
        private string windowType9Field;
        
        private string windowType10Field;
        
        private string windowType11Field;
        
        private string windowType12Field;
        
        private double windowArea1Field;
        
        private double windowArea2Field;
        
        private double windowArea3Field;
        
        private double windowArea4Field;
        
        private double windowArea5Field;
        
        private double windowArea6Field;
        
        private double windowArea7Field;
        
        private double windowArea8Field;
        
        private double windowArea9Field;
        
        private double windowArea10Field;
        
        private double windowArea11Field;
        
        private double windowArea12Field;
        
        private bool rooflight1Field;
        
        private bool rooflight2Field;
        
        private bool rooflight3Field;
        
        private bool rooflight4Field;
        
        private bool rooflight5Field;
        
        private bool rooflight6Field;
        
        private bool rooflight7Field;
        
        private bool rooflight8Field;
        
        private bool rooflight9Field;
        
        private bool rooflight10Field;
        
        private bool rooflight11Field;
        
        private bool rooflight12Field;
        
        private int percentDraughtStrippedField;
        
        private int noOfDoorsField;
        
        private int noOfInsulatedDoorsField;
        
        private double doorsUValueField;
        
        private string doorsInsulationEvidenceField;
        
        private string groundFloorTypeField;
        
        private string groundFloorConstructionField;
        
        private string groundFloorInsulationField;
        
        private bool groundFloorUValueKnownField;
        
        private double groundFloorUValueField;
        
        private string groundFloorUValueEvidenceField;
        
        private string groundFloorInsulationThicknessField;
        
        private string groundFloorInsulationEvidenceField;
        
        private int exposedFloorLevelField;
        
        private string exposedFloorTypeField;
        
        private string exposedFloorInsulationField;
        
        private string exposedFloorInsulationEvidenceField;
        
        private bool exposedFloorUValueKnownField;
        
        private double exposedFloorUValueField;
        
        private string exposedFloorUValueEvidenceField;
        
        private string groundFloorTypeExtensionField;
        
        private string groundFloorConstructionExtensionField;
        
        private string groundFloorInsulationExtensionField;
        
        private bool groundFloorUValueKnownExtensionField;
        
        private double groundFloorUValueExtensionField;
        
        private string groundFloorUValueEvidenceExtensionField;
        
        private string groundFloorInsulationThicknessExtensionField;
        
        private string groundFloorInsulationEvidenceExtensionField;
        
        private int exposedFloorLevelExtensionField;
        
        private string exposedFloorTypeExtensionField;
        
        private string exposedFloorInsulationExtensionField;
        
        private string exposedFloorInsulationEvidenceExtensionField;
        
        private bool exposedFloorUValueKnownExtensionField;
        
        private double exposedFloorUValueExtensionField;
        
        private string exposedFloorUValueEvidenceExtensionField;
        
        private string groundFloorTypeExtension2Field;
        
        private string groundFloorConstructionExtension2Field;
        
        private string groundFloorInsulationExtension2Field;
        
        private bool groundFloorUValueKnownExtension2Field;
        
        private double groundFloorUValueExtension2Field;
        
        private string groundFloorUValueEvidenceExtension2Field;
        
        private string groundFloorInsulationThicknessExtension2Field;
        
        private string groundFloorInsulationEvidenceExtension2Field;
        
        private int exposedFloorLevelExtension2Field;
        
        private string exposedFloorTypeExtension2Field;
        
        private string exposedFloorInsulationExtension2Field;
        
        private string exposedFloorInsulationEvidenceExtension2Field;
        
        private bool exposedFloorUValueKnownExtension2Field;
        
        private double exposedFloorUValueExtension2Field;
        
        private string exposedFloorUValueEvidenceExtension2Field;
        
        private string groundFloorTypeExtension3Field;
        
        private string groundFloorConstructionExtension3Field;
        
        private string groundFloorInsulationExtension3Field;
        
        private bool groundFloorUValueKnownExtension3Field;
        
        private double groundFloorUValueExtension3Field;
        
        private string groundFloorUValueEvidenceExtension3Field;
        
        private string groundFloorInsulationThicknessExtension3Field;
        
        private string groundFloorInsulationEvidenceExtension3Field;
        
        private int exposedFloorLevelExtension3Field;
        
        private string exposedFloorTypeExtension3Field;
        
        private string exposedFloorInsulationExtension3Field;
        
        private string exposedFloorInsulationEvidenceExtension3Field;
        
        private bool exposedFloorUValueKnownExtension3Field;
        
        private double exposedFloorUValueExtension3Field;
        
        private string exposedFloorUValueEvidenceExtension3Field;
        
        private string groundFloorTypeExtension4Field;
        
        private string groundFloorConstructionExtension4Field;
        
        private string groundFloorInsulationExtension4Field;
        
        private bool groundFloorUValueKnownExtension4Field;
        
        private double groundFloorUValueExtension4Field;
        
        private string groundFloorUValueEvidenceExtension4Field;
        
        private string groundFloorInsulationEvidenceExtension4Field;
        
        private string groundFloorInsulationThicknessExtension4Field;
        
        private int exposedFloorLevelExtension4Field;
        
        private string exposedFloorTypeExtension4Field;
        
        private string exposedFloorInsulationExtension4Field;
        
        private string exposedFloorInsulationEvidenceExtension4Field;
        
        private bool exposedFloorUValueKnownExtension4Field;
        
        private double exposedFloorUValueExtension4Field;
        
        private string exposedFloorUValueEvidenceExtension4Field;
        
        private string roofConstructionMainField;
        
        private bool roofAccessMainField;
        
        private string roofInsulationTypeMainField;
        
        private bool roofUValueKnownMainField;
        
        private double roofUValueMainField;
        
        private string roofUValueEvidenceMainField;
        
        private string roofInsulationThicknessMainField;
        
        private bool roofInsulationExtraMainField;
        
        private string roofInsulationEvidenceMainField;
        
        private string roofConstructionExtensionField;
        
        private bool roofAccessExtensionField;
        
        private string roofInsulationTypeExtensionField;
        
        private bool roofUValueKnownExtensionField;
        
        private double roofUValueExtensionField;
        
        private string roofUValueEvidenceExtensionField;
        
        private string roofInsulationThicknessExtensionField;
        
        private bool roofInsulationExtraExtensionField;
        
        private string roofInsulationEvidenceExtensionField;
        
        private string roofConstructionExtension2Field;
        
        private bool roofAccessExtension2Field;
        
        private string roofInsulationTypeExtension2Field;
        
        private bool roofUValueKnownExtension2Field;
        
        private double roofUValueExtension2Field;
        
        private string roofUValueEvidenceExtension2Field;
        
        private string roofInsulationThicknessExtension2Field;
        
        private bool roofInsulationExtraExtension2Field;
        
        private string roofInsulationEvidenceExtension2Field;
        
        private string roofConstructionExtension3Field;
        
        private bool roofAccessExtension3Field;
        
        private string roofInsulationTypeExtension3Field;
        
        private bool roofUValueKnownExtension3Field;
        
        private double roofUValueExtension3Field;
        
        private string roofUValueEvidenceExtension3Field;
        
        private string roofInsulationThicknessExtension3Field;
        
        private bool roofInsulationExtraExtension3Field;
        
        private string roofInsulationEvidenceExtension3Field;
        
        private string roofConstructionExtension4Field;
        
        private bool roofAccessExtension4Field;
        
        private string roofInsulationTypeExtension4Field;
        
        private bool roofUValueKnownExtension4Field;
        
        private double roofUValueExtension4Field;
        
        private string roofUValueEvidenceExtension4Field;
        
        private string roofInsulationThicknessExtension4Field;
        
        private bool roofInsulationExtraExtension4Field;
        
        private string roofInsulationEvidenceExtension4Field;
        
        private string roomsInRoofInsulationTypeMainField;
        
        private string roomsInRoofInsulationThicknessMainField;
        
        private string roomsInRoofWallInsulationThicknessMainField;
        
        private string roomsInRoofInsulationEvidenceMainField;
        
        private double roofFloorAreaField;
        
        private bool roomsInRoofConnectedMainField;
        
        private bool roomsInRoofKnownMainField;
        
        private string roomsInRoofUValueEvidenceMainField;
        
        private double roomsInRoofCeilingArea1MainField;
        
        private double roomsInRoofCeilingArea2MainField;
        
        private double roomsInRoofSlopeArea1MainField;
        
        private double roomsInRoofSlopeArea2MainField;
        
        private double roomsInRoofStudArea1MainField;
        
        private double roomsInRoofStudArea2MainField;
        
        private double roomsInRoofGableArea1MainField;
        
        private double roomsInRoofGableArea2MainField;
        
        private double roomsInRoofCeilingUValue1MainField;
        
        private double roomsInRoofCeilingUValue2MainField;
        
        private double roomsInRoofSlopeUValue1MainField;
        
        private double roomsInRoofSlopeUValue2MainField;
        
        private double roomsInRoofStudUValue1MainField;
        
        private double roomsInRoofStudUValue2MainField;
        
        private double roomsInRoofGableUValue1MainField;
        
        private double roomsInRoofGableUValue2MainField;
        
        private string roomsInRoofInsulationTypeExtensionField;
        
        private string roomsInRoofInsulationThicknessExtensionField;
        
        private string roomsInRoofWallInsulationThicknessExtensionField;
        
        private string roomsInRoofInsulationEvidenceExtensionField;
        
        private double roofFloorAreaExtensionField;
        
        private bool roomsInRoofConnectedExtensionField;
        
        private bool roomsInRoofKnownExtensionField;

        private string roomsInRoofUValueEvidenceExtensionField;
        
        private double roomsInRoofCeilingArea1ExtensionField;
        
        private double roomsInRoofCeilingArea2ExtensionField;
        
        private double roomsInRoofSlopeArea1ExtensionField;
        
        private double roomsInRoofSlopeArea2ExtensionField;
        
        private double roomsInRoofStudArea1ExtensionField;
        
        private double roomsInRoofStudArea2ExtensionField;
        
        private double roomsInRoofGableArea1ExtensionField;
        
        private double roomsInRoofGableArea2ExtensionField;
        
        private double roomsInRoofCeilingUValue1ExtensionField;
        
        private double roomsInRoofCeilingUValue2ExtensionField;
        
        private double roomsInRoofSlopeUValue1ExtensionField;
        
        private double roomsInRoofSlopeUValue2ExtensionField;
        
        private double roomsInRoofStudUValue1ExtensionField;
        
        private double roomsInRoofStudUValue2ExtensionField;
        
        private double roomsInRoofGableUValue1ExtensionField;
        
        private double roomsInRoofGableUValue2ExtensionField;
        
        private string roomsInRoofInsulationTypeExtension2Field;
        
        private string roomsInRoofInsulationThicknessExtension2Field;
        
        private string roomsInRoofWallInsulationThicknessExtension2Field;
        
        private string roomsInRoofInsulationEvidenceExtension2Field;
        
        private double roofFloorAreaExtension2Field;
        
        private bool roomsInRoofConnectedExtension2Field;
        
        private bool roomsInRoofKnownExtension2Field;
        
        private string roomsInRoofUValueEvidenceExtension2Field;
        
        private double roomsInRoofCeilingArea1Extension2Field;
        
        private double roomsInRoofCeilingArea2Extension2Field;
        
        private double roomsInRoofSlopeArea1Extension2Field;
        
        private double roomsInRoofSlopeArea2Extension2Field;
        
        private double roomsInRoofStudArea1Extension2Field;
        
        private double roomsInRoofStudArea2Extension2Field;
        
        private double roomsInRoofGableArea1Extension2Field;
        
        private double roomsInRoofGableArea2Extension2Field;
        
        private double roomsInRoofCeilingUValue1Extension2Field;
        
        private double roomsInRoofCeilingUValue2Extension2Field;
        
        private double roomsInRoofSlopeUValue1Extension2Field;
        
        private double roomsInRoofSlopeUValue2Extension2Field;
        
        private double roomsInRoofStudUValue1Extension2Field;
        
        private double roomsInRoofStudUValue2Extension2Field;
        
        private double roomsInRoofGableUValue1Extension2Field;
        
        private double roomsInRoofGableUValue2Extension2Field;
        
        private string roomsInRoofInsulationTypeExtension3Field;
        
        private string roomsInRoofInsulationThicknessExtension3Field;
        
        private string roomsInRoofWallInsulationThicknessExtension3Field;
        
        private string roomsInRoofInsulationEvidenceExtension3Field;
        
        private double roofFloorAreaExtension3Field;
        
        private bool roomsInRoofConnectedExtension3Field;
        
        private bool roomsInRoofKnownExtension3Field;
        
        private string roomsInRoofUValueEvidenceExtension3Field;
        
        private double roomsInRoofCeilingArea1Extension3Field;
        
        private double roomsInRoofCeilingArea2Extension3Field;
        
        private double roomsInRoofSlopeArea1Extension3Field;
        
        private double roomsInRoofSlopeArea2Extension3Field;
        
        private double roomsInRoofStudArea1Extension3Field;
        
        private double roomsInRoofStudArea2Extension3Field;
        
        private double roomsInRoofGableArea1Extension3Field;
        
        private double roomsInRoofGableArea2Extension3Field;
        
        private double roomsInRoofCeilingUValue1Extension3Field;
        
        private double roomsInRoofCeilingUValue2Extension3Field;
        
        private double roomsInRoofSlopeUValue1Extension3Field;
        
        private double roomsInRoofSlopeUValue2Extension3Field;
        
        private double roomsInRoofStudUValue1Extension3Field;
        
        private double roomsInRoofStudUValue2Extension3Field;
        
        private double roomsInRoofGableUValue1Extension3Field;
        
        private double roomsInRoofGableUValue2Extension3Field;
        
        private string roomsInRoofInsulationTypeExtension4Field;
        
        private string roomsInRoofInsulationThicknessExtension4Field;
        
        private string roomsInRoofWallInsulationThicknessExtension4Field;
        
        private string roomsInRoofInsulationEvidenceExtension4Field;
        
        private double roofFloorAreaExtension4Field;
        
        private bool roomsInRoofConnectedExtension4Field;
        
        private bool roomsInRoofKnownExtension4Field;
        
        private string roomsInRoofUValueEvidenceExtension4Field;
        
        private double roomsInRoofCeilingArea1Extension4Field;
        
        private double roomsInRoofCeilingArea2Extension4Field;
        
        private double roomsInRoofSlopeArea1Extension4Field;
        
        private double roomsInRoofSlopeArea2Extension4Field;
        
        private double roomsInRoofStudArea1Extension4Field;
        
        private double roomsInRoofStudArea2Extension4Field;
        
        private double roomsInRoofGableArea1Extension4Field;
        
        private double roomsInRoofGableArea2Extension4Field;
        
        private double roomsInRoofCeilingUValue1Extension4Field;
        
        private double roomsInRoofCeilingUValue2Extension4Field;
        
        private double roomsInRoofSlopeUValue1Extension4Field;
        
        private double roomsInRoofSlopeUValue2Extension4Field;
        
        private double roomsInRoofStudUValue1Extension4Field;
        
        private double roomsInRoofStudUValue2Extension4Field;
        
        private double roomsInRoofGableUValue1Extension4Field;
        
        private double roomsInRoofGableUValue2Extension4Field;
        
        private string dimensionTypeField;
        
        private double groundFloorAreaField;
        
        private double groundFloorHeightField;
        
        private double groundFloorPerimeterField;
        
        private double firstFloorAreaField;

        private double firstFloorHeightField;
        
        private double firstFloorPerimeterField;

        private double secondFloorAreaField;
        
        private double secondFloorHeightField;
        
        private double secondFloorPerimeterField;
        
        private double thirdFloorAreaField;
        
        private double thirdFloorHeightField;
        
        private double thirdFloorPerimeterField;
        
        private double fourthFloorAreaField;

        private double fourthFloorHeightField;
        
        private double fourthFloorPerimeterField;

        private double fifthFloorAreaField;

        private double fifthFloorHeightField;
        
        private double fifthFloorPerimeterField;

        private double sixthFloorAreaField;

        private double sixthFloorHeightField;
        
        private double sixthFloorPerimeterField;

        private double seventhFloorAreaField;

        private double seventhFloorHeightField;
        
        private double seventhFloorPerimeterField;

        private double groundFloorAreaExtensionField;
        
        private double groundFloorHeightExtensionField;
        
        private double groundFloorPerimeterExtensionField;
        
        private double firstFloorAreaExtensionField;

        private double firstFloorHeightExtensionField;
        
        private double firstFloorPerimeterExtensionField;

        private double secondFloorAreaExtensionField;

        private double secondFloorHeightExtensionField;
        
        private double secondFloorPerimeterExtensionField;

        private double thirdFloorAreaExtensionField;

        private double thirdFloorHeightExtensionField;
        
        private double thirdFloorPerimeterExtensionField;

        private double fourthFloorAreaExtensionField;
        
        private double fourthFloorHeightExtensionField;
        
        private double fourthFloorPerimeterExtensionField;

        private double fifthFloorAreaExtensionField;

        private double fifthFloorHeightExtensionField;
        
        private double fifthFloorPerimeterExtensionField;
        
        private double sixthFloorAreaExtensionField;

        private double sixthFloorHeightExtensionField;
        
        private double sixthFloorPerimeterExtensionField;

        private double seventhFloorAreaExtensionField;

        private double seventhFloorHeightExtensionField;
        
        private double seventhFloorPerimeterExtensionField;

        private double groundFloorAreaExtension2Field;
        
        private double groundFloorHeightExtension2Field;
        
        private double groundFloorPerimeterExtension2Field;
        
        private double firstFloorAreaExtension2Field;

        private double firstFloorHeightExtension2Field;

        private double firstFloorPerimeterExtension2Field;

        private double secondFloorAreaExtension2Field;

        private double secondFloorHeightExtension2Field;
        
        private double secondFloorPerimeterExtension2Field;

        private double thirdFloorAreaExtension2Field;

        private double thirdFloorHeightExtension2Field;
        
        private double thirdFloorPerimeterExtension2Field;

        private double fourthFloorAreaExtension2Field;

        private double fourthFloorHeightExtension2Field;
        
        private double fourthFloorPerimeterExtension2Field;

        private double fifthFloorAreaExtension2Field;

        private double fifthFloorHeightExtension2Field;
        
        private double fifthFloorPerimeterExtension2Field;

        private double sixthFloorAreaExtension2Field;
        
        private double sixthFloorHeightExtension2Field;
        
        private double sixthFloorPerimeterExtension2Field;

        private double seventhFloorAreaExtension2Field;

        private double seventhFloorHeightExtension2Field;
        
        private double seventhFloorPerimeterExtension2Field;

        private double groundFloorAreaExtension3Field;
        
        private double groundFloorHeightExtension3Field;
        
        private double groundFloorPerimeterExtension3Field;
        
        private double firstFloorAreaExtension3Field;

        private double firstFloorHeightExtension3Field;
        
        private double firstFloorPerimeterExtension3Field;

        private double secondFloorAreaExtension3Field;

        private double secondFloorHeightExtension3Field;
        
        private double secondFloorPerimeterExtension3Field;

        private double thirdFloorAreaExtension3Field;

        private double thirdFloorHeightExtension3Field;
        
        private double thirdFloorPerimeterExtension3Field;

        private double fourthFloorAreaExtension3Field;
        
        private double fourthFloorHeightExtension3Field;
        
        private double fourthFloorPerimeterExtension3Field;

        private double fifthFloorAreaExtension3Field;

        private double fifthFloorHeightExtension3Field;
        
        private double fifthFloorPerimeterExtension3Field;
        
        private double sixthFloorAreaExtension3Field;
        
        private double sixthFloorHeightExtension3Field;
        
        private double sixthFloorPerimeterExtension3Field;
        
        private double seventhFloorAreaExtension3Field;
        
        private double seventhFloorHeightExtension3Field;
        
        private double seventhFloorPerimeterExtension3Field;

        private double groundFloorAreaExtension4Field;
        
        private double groundFloorHeightExtension4Field;
        
        private double groundFloorPerimeterExtension4Field;
        
        private double firstFloorAreaExtension4Field;

        private double firstFloorHeightExtension4Field;
        
        private double firstFloorPerimeterExtension4Field;

        private double secondFloorAreaExtension4Field;

        private double secondFloorHeightExtension4Field;
        
        private double secondFloorPerimeterExtension4Field;

        private double thirdFloorAreaExtension4Field;

        private double thirdFloorHeightExtension4Field;
        
        private double thirdFloorPerimeterExtension4Field;

        private double fourthFloorAreaExtension4Field;
        
        private double fourthFloorHeightExtension4Field;
        
        private double fourthFloorPerimeterExtension4Field;

        private double fifthFloorAreaExtension4Field;

        private double fifthFloorHeightExtension4Field;
        
        private double fifthFloorPerimeterExtension4Field;
        
        private double sixthFloorAreaExtension4Field;
        
        private double sixthFloorHeightExtension4Field;
        
        private double sixthFloorPerimeterExtension4Field;

        private double seventhFloorAreaExtension4Field;

        private double seventhFloorHeightExtension4Field;
        
        private double seventhFloorPerimeterExtension4Field;

        private double conservatoryAreaField;
        
        private string conservatoryHeightField;
        
        private double conservatoryPerimeterField;
        
        private bool conservatoryDoubleGlazedField;
        
        private string blockCorridorTypeField;
        
        private double blockWallLengthField;
        
        private int blockFloorLevelField;
        
        private int blockNoOfStoreysField;
        
        private string blockFloorTypeField;
        
        private string primaryHeatingType1Field;
        
        private string primaryHeatingType2Field;
        
        private string boilerSelectField;

        private string boilerManufacturerField;
        
        private string boilerModelField;
        
        private string boilerVersionField;
        
        private string primaryHeatingType3Field;
        
        private string primaryHeatingType4Field;
        
        private string primaryHeatingControlTypeField;
        
        private string primaryHeatingEmitterTypeField;
        
        private string meterTypeField;
        
        private string flueTypeField;
        
        private bool fanAssistedPresentField;
        
        private bool mainsGasAvailableField;
        
        private bool fGHRSPresent1Field;
        
        private long fGHRSCode1Field;
        
        private string fGHRSManufacturer1Field;
        
        private string fGHRSModel1Field;
        
        private string fGHRSVersion1Field;
        
        private bool fGHRSCloseCoupledStore1Field;
        
        private bool fGHRSPVPresent1Field;
        
        private double fGHRSPVPower1Field;
        
        private string fGHRSPVAngle1Field;
        
        private string fGHRSPVOrientation1Field;
        
        private string fGHRSPVShading1Field;
        
        private string primaryHeatingType1_2Field;
        
        private string primaryHeatingType2_2Field;
        
        private string boilerSelect_2Field;
        
        private string boilerManufacturer_2Field;
        
        private string boilerModel_2Field;
        
        private string boilerVersion_2Field;
        
        private string primaryHeatingType3_2Field;
        
        private string primaryHeatingType4_2Field;
        
        private string primaryHeatingControlType_2Field;
        
        private string primaryHeatingEmitterType_2Field;
        
        private string flueType_2Field;
        
        private bool fanAssistedPresent_2Field;
        
        private bool boilerDHWOnly_2Field;
        
        private double boilerFraction_2Field;
        
        private bool heatingSeparateField;
        
        private bool fGHRSPresent2Field;
        
        private long fGHRSCode2Field;
        
        private string fGHRSManufacturer2Field;
        
        private string fGHRSModel2Field;
        
        private string fGHRSVersion2Field;
        
        private bool fGHRSCloseCoupledStore2Field;
        
        private bool fGHRSPVPresent2Field;
        
        private double fGHRSPVPower2Field;
        
        private string fGHRSPVAngle2Field;
        
        private string fGHRSPVOrientation2Field;
        
        private string fGHRSPVShading2Field;
        
        private string cHPFuelField;
        
        private double cHPfractionField;
        
        private double cHPElectricalEfficiencyField;
        
        private double cHPHeatEfficiencyField;
        
        private string mainsDistributionTypeField;
        
        private string secondaryHeatingType1Field;
        
        private string secondaryHeatingType2Field;
        
        private string waterHeatingTypeField;
        
        private bool electricImmersionSeparateCylinderField;
        
        private bool electricImmersionOffPeakField;
        
        private string cylinderSizeField;
        
        private int otherCylinderSizeField;
        
        private string cylinderInsulationTypeField;
        
        private string cylinderInsulationThicknessField;
        
        private bool cylinderStatPresentField;
        
        private string dHWOnlySourceField;
        
        private string dHWOnlyFuelField;
        
        private double dHWOnlyHeatEfficiencyField;
        
        private double dHWOnlyFractionField;
        
        private double dHWOnlyElectricalEfficiencyField;
        
        private long dHWOnlyHeatingCodeField;
        
        private long dHWOnlyFuelCodeField;
        
        private string dHWOnlyChargingField;
        
        private string dHWOnlyMainsDistributionTypeField;
        
        private int wWHRSRoomsField;
        
        private int wWHRSRooms2Field;
        
        private int wWHRSRooms3Field;
        
        private bool wWHRSPresent1Field;
        
        private long wWHRSCode1Field;
        
        private string wWHRSManufacturer1Field;
        
        private string wWHRSModel1Field;
        
        private string wWHRSVersion1Field;
        
        private int wWHRSShowersBath1Field;
        
        private int wWHRSShowersNoBath1Field;
        
        private bool wWHRSPresent2Field;
        
        private long wWHRSCode2Field;
        
        private string wWHRSManufacturer2Field;
        
        private string wWHRSModel2Field;
        
        private string wWHRSVersion2Field;
        
        private int wWHRSShowersBath2Field;
        
        private int wWHRSShowersNoBath2Field;
        
        private bool solarHeatingPresentField;
        
        private bool solarHeatingKnownField;
        
        private string solarHeatingEvidence1Field;
        
        private string solarHeatingEvidence2Field;
        
        private string solarHeatingCollectorSourceField;
        
        private string solarHeatingCollectorTypeField;
        
        private string solarHeatingCollectorAngleField;
        
        private string solarHeatingCollectorOrientationField;
        
        private string solarHeatingShadingField;
        
        private double solarHeatingAreaField;
        
        private double solarHeatingZLCEfficiencyField;
        
        private double solarHeatingAreaCollectorHeatLossField;
        
        private bool solarHeatingStorageKnownField;
        
        private bool solarHeatingStorageCombinedField;
        
        private double solarHeatingStorageVolumeField;
        
        private string solarHeatingPumpTypeField;
        
        private bool pVPresentField;
        
        private bool pVKnownField;
        
        private string pVEvidenceField;
        
        private int pVPercentageField;
        
        private double pVPowerField;
        
        private string pVOrientationField;
        
        private string pVAngleField;
        
        private string pVShadingField;
        
        private double pVPower2Field;
        
        private string pVOrientation2Field;
        
        private string pVAngle2Field;
        
        private string pVShading2Field;
        
        private double pVPower3Field;
        
        private string pVOrientation3Field;
        
        private string pVAngle3Field;
        
        private string pVShading3Field;
        
        private bool wTPresentField;
        
        private bool wTKnownField;
        
        private string wTEvidenceField;
        
        private int wTNoOfTurbinesField;
        
        private double wTRotorDiameterField;
        
        private double wTTurbineHeightField;
        
        private bool cWAccessIssuesField;
        
        private bool cWNarrowCavityField;
        
        private bool cWHighExposureField;
        
        private long heatingCodePrimaryField;
        
        private long fuelCodePrimaryField;
        
        private long heatingCodeControlsField;
        
        private long heatingCodeSecondaryField;
        
        private long fuelCodeSecondaryField;
        
        private long heatingCodeWaterField;

        private long fuelCodeWaterField;
        
        private string waterHeatingFuelField;
        
        private long heatingCodePrimary_2Field;
        
        private long fuelCodePrimary_2Field;
        
        private long heatingCodeControls_2Field;
        
        private string boilerDatabaseVersionField;
        
        private object boilerDatabaseDateField;
        
        private long boilerCodeField;
        
        private double boilerEfficiencyField;
        
        private int primaryHeatingGroupField;
        
        private bool autoFanAssistedField;
        
        private int noOfWarmAirField;
        
        private bool condensingBoilerField;
        
        private long boilerCode_2Field;
        
        private double boilerEfficiency_2Field;
        
        private int primaryHeatingGroup_2Field;
        
        private bool autoFanAssisted_2Field;
        
        private int noOfWarmAir_2Field;
        
        private bool condensingBoiler_2Field;
        
        private string _StoreTypeField;
        
        private double _StoreVolumeField;
        
        private string _StoreInsulationTypeField;
        
        private double _StoreInsulationThicknessField;
        
        private string _LastYearOfManufactureField;
        
        private string _MainTypeField;
        
        private bool _AutoCombiField;
        
        private bool _StorageCombiField;
        
        private bool _CombiField;
        
        private string _FlueTypeField;
        
        private bool _FanAssistedField;
        
        private string _ServiceProvisionField;
        
        private string _HWVesselField;
        
        private string _StoreType_2Field;
        
        private double _StoreVolume_2Field;
        
        private string _StoreInsulationType_2Field;
        
        private double _StoreInsulationThickness_2Field;
        
        private string _LastYearOfManufacture_2Field;
        
        private string _MainType_2Field;
        
        private bool _AutoCombi_2Field;
        
        private bool _StorageCombi_2Field;
        
        private bool _Combi_2Field;
        
        private string _FlueType_2Field;
        
        private bool _FanAssisted_2Field;
        
        private string _ServiceProvision_2Field;
        
        private string _HWVessel_2Field;
        
        private string eDVersionField;
        
        private object eDDateField;
        
        private double _BoilerECaseField;
        
        private double _BoilerEWaterField;
        
        private double _BoilerECase_2Field;
        
        private double _BoilerEWater_2Field;
        
        private bool applySecondaryGlazingField;
        
        private double _DGPercentageField;
        
        private double _SGPercentageField;
        
        private double _DGAreaField;
        
        private double _SGAreaField;
        
        private double _DGAreaMainField;
        
        private double _SGAreaMainField;
        
        private double _DGAreaExtensionField;
        
        private double _SGAreaExtensionField;
        
        private double _DGAreaExtension2Field;
        
        private double _SGAreaExtension2Field;
        
        private double _DGAreaExtension3Field;
        
        private double _SGAreaExtension3Field;
        
        private double _DGAreaExtension4Field;
        
        private double _SGAreaExtension4Field;
        
        private double _AverageWindowUValueField;
        
        private string primaryHeatingType2RDSAPField;
        
        private string waterHeatingTypeRDSAPField;
        
        private double _PVPowerField;
        
        private bool _TripleGlazedField;
        
        private bool _DoubleGlazedField;
        
        private bool _SecondaryGlazedField;
        
        private double _RoofAreaField;
        
        private double _RoofAreaExtensionField;
        
        private double _RoofAreaExtension2Field;
        
        private double _RoofWallAreaField;
        
        private double _RoofWallAreaExtensionField;
        
        private double _RoofWallAreaExtension2Field;
        
        private bool _TimerPresentField;
        
        private double _RoofAreaExtension3Field;
        
        private double _RoofAreaExtension4Field;
        
        private double _RoofWallAreaExtension3Field;
        
        private double _RoofWallAreaExtension4Field;

        private double _ConservatoryPercentageField;

        private double _DoorPercentageField;

        private double _DGPercentage_DField;

        private double _DGPercentage_OField;

        private string _FloorTypeExtensionField;

        private string _FloorTypeExtension2Field;

        private string _FloorTypeExtension3Field;

        private string _FloorTypeExtension4Field;

        private string _HeatSourceField;

        private bool _FGHRSIllustrative1Field;

        private bool _FGHRSIllustrative2Field;
        
        private bool _WWHRSIllustrative1Field;

        private bool _WWHRSIllustrative2Field;
        
        private string _GroundFloorInsulationThicknessAssumedField;
        
        private string _GroundFloorInsulationThicknessAssumedExtensionField;
        
        private string _GroundFloorInsulationThicknessAssumedExtension2Field;
        
        private string _GroundFloorInsulationThicknessAssumedExtension3Field;
        
        private string _GroundFloorInsulationThicknessAssumedExtension4Field;
        
        private int pSelectedIndexField;
        
        private string pWindowLocationField;
        
        private string pWindowOrientationField;
        
        private bool pDoubleGlazingValuesKnownField;
        
        private double pDoubleGlazingUValueField;
        
        private double pDoubleGlazingGValueField;

        private string pDoubleGlazingSourceField;
        
        private string pWindowTypeField;
        
        private double pWindowAreaField;

        private bool pRooflightField;
        
        private string pPrimaryHeatingType1Field;
        
        private string pPrimaryHeatingType2Field;
        
        private string pBoilerSelectField;
        
        private string pBoilerManufacturerField;
        
        private string pBoilerModelField;
        
        private string pBoilerVersionField;
        
        private string pPrimaryHeatingType3Field;
        
        private string pPrimaryHeatingType4Field;
        
        private long pBoilerCodeField;
        
        private double pBoilerEfficiencyField;
        
        private long pHeatingCodePrimaryField;
        
        private long pFuelCodePrimaryField;
        
        private long pHeatingCodeControlsField;
        
        private string pPrimaryHeatingControlTypeField;
        
        private string pFlueTypeField;
        
        private bool pFanAssistedPresentField;

        private string pPrimaryHeatingEmitterTypeField;
        
        private string p_MainTypeField;
        
        private string p_StoreTypeField;
        
        private double p_StoreVolumeField;
        
        private string p_StoreInsulationTypeField;
        
        private double p_StoreInsulationThicknessField;
        
        private string p_LastYearOfManufactureField;
        
        private bool pCondensingBoilerField;
        
        private bool pAutoFanAssistedField;
        
        private double p_BoilerECaseField;
        
        private double p_BoilerEWaterField;
        
        private string p_ServiceProvisionField;
        
        private string p_HWVesselField;
        
        private string p_FlueTypeField;
        
        private int pNoOfWarmAirField;
        
        private bool p_FanAssistedField;
        
        private bool p_AutoCombiField;
        
        private bool p_CombiField;
        
        private bool p_StorageCombiField;

        private int pPrimaryHeatingGroupField;
        
        private bool pFGHRSPresentField;
        
        private long pFGHRSCodeField;
        
        private string pFGHRSManufacturerField;
        
        private string pFGHRSModelField;
        
        private string pFGHRSVersionField;
        
        private bool pFGHRSCloseCoupledStoreField;
        
        private bool pFGHRSPVPresentField;
        
        private double pFGHRSPVPowerField;
        
        private string pFGHRSPVAngleField;
        
        private string pFGHRSPVOrientationField;
        
        private string pFGHRSPVShadingField;
    }
}
