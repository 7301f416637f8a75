#pragma warning disable 1591

namespace Lifespan.RdSAP2005BoilerWS {
    using System.Diagnostics;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.450")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://transferdata.example/PPC/WebService/TransferData")]
    public class SAP2005DataReduced_V1_6 {
        
        private bool updatedField;
        
        private long propertyCodeField;
        
        private long energyCodeField;
        
        private string sAPversionField;
        
        private string sAPSystemField;
        
        private object surveyDateField;
        
        private string competencyField;
        
        private string dwellingType1Field;
        
        private string dwellingType2Field;
        
        private string regionField;
        
        private string ageBandMainField;
        
        private string ageBandExtensionField;
        
        private string ageBandExtension2Field;
        
        private string ageBandRoofField;
        
        private string ageBandRoofExtensionField;
        
        private string ageBandRoofExtension2Field;
        
        private int noOfStoreysField;
        
        private int noOfOpenChimneysField;
        
        private int noOfRoomsField;
        
        private int noOfStoreysExtensionField;
        
        private int noOfStoreysExtension2Field;
        
        private bool basementPresentField;
        
        private bool conservatoryPresentField;
        
        private string ventilationTypeField;
        
        private int lELPercentageField;
        
        private bool pVPresentField;
        
        private int pVPercentageField;
        
        private string wallConstructionMainField;
        
        private string wallInsulationMainField;
        
        private string wallConstructionExtensionField;
        
        private string wallInsulationExtensionField;
        
        private string wallConstructionExtension2Field;
        
        private string wallInsulationExtension2Field;
        
        private string wallLocationAltField;
        
        private string wallConstructionAltField;
        
        private string wallInsulationAltField;
        
        private double wallAreaAltField;
        
        private string windowAreaMainField;
        
        private int doubleGlazingPercentageMainField;
        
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
        
        private string roofConstructionMainField;
        
        private string roofInsulationTypeMainField;
        
        private string roofInsulationThicknessMainField;
        
        private string roofConstructionExtensionField;
        
        private string roofInsulationTypeExtensionField;
        
        private string roofInsulationThicknessExtensionField;
        
        private string roofConstructionExtension2Field;
        
        private string roofInsulationTypeExtension2Field;
        
        private string roofInsulationThicknessExtension2Field;
        
        private string dimensionTypeField;
        
        private double basementFloorAreaField;
        
        private double basementFloorHeightField;
        
        private double basementFloorPerimeterField;
        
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
        
        private double roofFloorAreaField;
        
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
        
        private double roofFloorAreaExtensionField;
        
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
        
        private double roofFloorAreaExtension2Field;
        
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
        
        private string cHPFuelField;
        
        private string boilerSelectField;
        
        private string boilerManufacturerField;
        
        private string boilerModelField;
        
        private string boilerVersionField;
        
        private double boilerEfficiencyField;
        
        private string primaryHeatingType3Field;
        
        private string primaryHeatingType4Field;
        
        private string primaryHeatingEmitterTypeField;
        
        private bool mainsGasAvailableField;
        
        private string mainsDistributionTypeField;
        
        private double cHPfractionField;
        
        private double cHPElectricalEfficiencyField;
        
        private double cHPHeatEfficiencyField;
        
        private string primaryHeatingControlTypeField;
        
        private string secondaryHeatingType1Field;
        
        private string secondaryHeatingType2Field;
        
        private string waterHeatingTypeField;
        
        private string cylinderSizeField;
        
        private string cylinderInsulationTypeField;
        
        private string cylinderInsulationThicknessField;
        
        private bool cylinderStatPresentField;
        
        private bool solarHeatingPresentField;
        
        private string flueTypeField;
        
        private bool fanAssistedPresentField;
        
        private string meterTypeField;
        
        private int noOfHeatedRoomsField;
        
        private string boilerDatabaseVersionField;

        private object boilerDatabaseDateField;

        private long boilerCodeField;

        private bool autoFanAssistedField;

        private int noOfWarmAirField;

        private int primaryHeatingGroupField;

        private bool condensingBoilerField;

        private long heatingCodePrimaryField;

        private long fuelCodePrimaryField;

        private long heatingCodeControlsField;

        private long heatingCodeSecondaryField;

        private long fuelCodeSecondaryField;

        private long heatingCodeWaterField;

        private long fuelCodeWaterField;

        private string waterHeatingFuelField;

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
        
        private bool applySecondaryGlazingField;
        
        private double sAPValueField;
        
        private int sAPratingField;
        
        private string sAPBandField;
        
        private double eIValueField;
        
        private int eIRatingField;
        
        private string eIBandField;
        
        private double dERValueField;
        
        private double dERratingField;
        
        private double tERValueField;
        
        private double tERRatingField;
        
        private double energyCostField;
        
        private double primaryEnergyField;
        
        private double primaryEnergyM2Field;
        
        private double cO2EmissionsField;
        
        private double _DGPercentageField;
        
        private double _SGPercentageField;
        
        private double _PercentDraughtStrippedField;
        
        private double _AverageWindowUValueField;
        
        private string transactionTypeField;
        
        private string conservatoryTypeField;
        
        private string terrainTypeField;
        
        private bool wTPresentField;
        
        private string basementFloorInsulationField;
        
        private string groundFloorConstructionField;
        
        private string groundFloorInsulationField;
        
        private string firstFloorInsulationField;
        
        private string groundFloorConstructionExtensionField;
        
        private string groundFloorInsulationExtensionField;
        
        private string groundFloorConstructionExtension2Field;
        
        private string groundFloorInsulationExtension2Field;
        
        private string roomsInRoofInsulationTypeMainField;
        
        private string roomsInRoofInsulationThicknessMainField;
        
        private string roomsInRoofInsulationTypeExtensionField;
        
        private string roomsInRoofInsulationThicknessExtensionField;
        
        private string roomsInRoofInsulationTypeExtension2Field;
        
        private string roomsInRoofInsulationThicknessExtension2Field;
        
        private string doubleGlazingTypeMainField;
        
        private bool doubleGlazingMultipleMainField;
        
        private bool roofAccessMainField;
        
        private bool roofAccessExtensionField;
        
        private bool roofAccessExtension2Field;
        
        private bool roofInsulationExtraMainField;
        
        private bool roofInsulationExtraExtensionField;
        
        private bool roofInsulationExtraExtension2Field;
        
        private bool welshEPCField;
        
        private bool scotlandCRField;
        
        private bool scotlandERField;
        
        private string rPDField;
        
        private string primaryHeatingType2RDSAPField;
        
        private string waterHeatingTypeRDSAPField;
        
        private string wallInsulationEvidenceMainField;
        
        private string wallInsulationEvidenceExtensionField;
        
        private string wallInsulationEvidenceExtension2Field;
        
        private string wallInsulationEvidenceAltField;
        
        private string basementFloorInsulationEvidenceField;
        
        private string groundFloorInsulationEvidenceField;
        
        private string firstFloorInsulationEvidenceField;
        
        private string groundFloorInsulationEvidenceExtensionField;
        
        private string groundFloorInsulationEvidenceExtension2Field;
        
        private string roofInsulationEvidenceMainField;
        
        private string roofInsulationEvidenceExtensionField;
        
        private string roofInsulationEvidenceExtension2Field;
        
        private string roomsInRoofInsulationEvidenceMainField;
        
        private string roomsInRoofInsulationEvidenceExtensionField;
        
        private string roomsInRoofInsulationEvidenceExtension2Field;
        
        private double _PVPowerField;
        
        private double _WallUValueMainField;
        
        private double _WallUValueExtensionField;
        
        private double _WallUValueExtension2Field;
        
        private double _WallUValueAltField;

        private bool _TripleGlazedField;

        private bool _DoubleGlazedField;

        private bool _SecondaryGlazedField;        
        
        private double _RoofAreaField;
        
        private double _RoofAreaExtensionField;
        
        private double _RoofAreaExtension2Field;
        
        private double _RoofUValueField;
        
        private double _RoofUValueExtensionField;
        
        private double _RoofUValueExtension2Field;
        
        private double _RoofWallAreaField;
        
        private double _RoofWallAreaExtensionField;
        
        private double _RoofWallAreaExtension2Field;
        
        private double _RoofCeilingUValueField;
        
        private double _RoofCeilingUValueExtensionField;
        
        private double _RoofCeilingUValueExtension2Field;
        
        private double _RoofWallUValueField;
        
        private double _RoofWallUValueExtensionField;
        
        private double _RoofWallUValueExtension2Field;

        public bool Updated {
            get {
                return this.updatedField;
            }
            set {
                this.updatedField = value;
            }
        }
        
        public long PropertyCode {
            get {
                return this.propertyCodeField;
            }
            set {
                this.propertyCodeField = value;
            }
        }
        
        public long EnergyCode {
            get {
                return this.energyCodeField;
            }
            set {
                this.energyCodeField = value;
            }
        }
        
        public string SAPversion {
            get {
                return this.sAPversionField;
            }
            set {
                this.sAPversionField = value;
            }
        }
        
        public string SAPSystem {
            get {
                return this.sAPSystemField;
            }
            set {
                this.sAPSystemField = value;
            }
        }
        
        public object SurveyDate {
            get {
                return this.surveyDateField;
            }
            set {
                this.surveyDateField = value;
            }
        }
        
        public string Competency {
            get {
                return this.competencyField;
            }
            set {
                this.competencyField = value;
            }
        }
        
        public string DwellingType1 {
            get {
                return this.dwellingType1Field;
            }
            set {
                this.dwellingType1Field = value;
            }
        }
        
        public string DwellingType2 {
            get {
                return this.dwellingType2Field;
            }
            set {
                this.dwellingType2Field = value;
            }
        }
        
        public string Region {
            get {
                return this.regionField;
            }
            set {
                this.regionField = value;
            }
        }
        
        public string AgeBandMain {
            get {
                return this.ageBandMainField;
            }
            set {
                this.ageBandMainField = value;
            }
        }
        
        public string AgeBandExtension {
            get {
                return this.ageBandExtensionField;
            }
            set {
                this.ageBandExtensionField = value;
            }
        }
        
        public string AgeBandExtension2 {
            get {
                return this.ageBandExtension2Field;
            }
            set {
                this.ageBandExtension2Field = value;
            }
        }
        
        public string AgeBandRoof {
            get {
                return this.ageBandRoofField;
            }
            set {
                this.ageBandRoofField = value;
            }
        }
        
        public string AgeBandRoofExtension {
            get {
                return this.ageBandRoofExtensionField;
            }
            set {
                this.ageBandRoofExtensionField = value;
            }
        }
        
        public string AgeBandRoofExtension2 {
            get {
                return this.ageBandRoofExtension2Field;
            }
            set {
                this.ageBandRoofExtension2Field = value;
            }
        }
        
        public int NoOfStoreys {
            get {
                return this.noOfStoreysField;
            }
            set {
                this.noOfStoreysField = value;
            }
        }
        
        public int NoOfOpenChimneys {
            get {
                return this.noOfOpenChimneysField;
            }
            set {
                this.noOfOpenChimneysField = value;
            }
        }
        
        public int NoOfRooms {
            get {
                return this.noOfRoomsField;
            }
            set {
                this.noOfRoomsField = value;
            }
        }
        
        public int NoOfStoreysExtension {
            get {
                return this.noOfStoreysExtensionField;
            }
            set {
                this.noOfStoreysExtensionField = value;
            }
        }
        
        public int NoOfStoreysExtension2 {
            get {
                return this.noOfStoreysExtension2Field;
            }
            set {
                this.noOfStoreysExtension2Field = value;
            }
        }
        
        public bool BasementPresent {
            get {
                return this.basementPresentField;
            }
            set {
                this.basementPresentField = value;
            }
        }
        
        public bool ConservatoryPresent {
            get {
                return this.conservatoryPresentField;
            }
            set {
                this.conservatoryPresentField = value;
            }
        }
        
        public string VentilationType {
            get {
                return this.ventilationTypeField;
            }
            set {
                this.ventilationTypeField = value;
            }
        }
        
        public int LELPercentage {
            get {
                return this.lELPercentageField;
            }
            set {
                this.lELPercentageField = value;
            }
        }
        
        public bool PVPresent {
            get {
                return this.pVPresentField;
            }
            set {
                this.pVPresentField = value;
            }
        }
        
        public int PVPercentage {
            get {
                return this.pVPercentageField;
            }
            set {
                this.pVPercentageField = value;
            }
        }
        
        public string WallConstructionMain {
            get {
                return this.wallConstructionMainField;
            }
            set {
                this.wallConstructionMainField = value;
            }
        }
        
        public string WallInsulationMain {
            get {
                return this.wallInsulationMainField;
            }
            set {
                this.wallInsulationMainField = value;
            }
        }
        
        public string WallConstructionExtension {
            get {
                return this.wallConstructionExtensionField;
            }
            set {
                this.wallConstructionExtensionField = value;
            }
        }
        
        public string WallInsulationExtension {
            get {
                return this.wallInsulationExtensionField;
            }
            set {
                this.wallInsulationExtensionField = value;
            }
        }
        
        public string WallConstructionExtension2 {
            get {
                return this.wallConstructionExtension2Field;
            }
            set {
                this.wallConstructionExtension2Field = value;
            }
        }
        
        public string WallInsulationExtension2 {
            get {
                return this.wallInsulationExtension2Field;
            }
            set {
                this.wallInsulationExtension2Field = value;
            }
        }
        
        public string WallLocationAlt {
            get {
                return this.wallLocationAltField;
            }
            set {
                this.wallLocationAltField = value;
            }
        }
        
        public string WallConstructionAlt {
            get {
                return this.wallConstructionAltField;
            }
            set {
                this.wallConstructionAltField = value;
            }
        }
        
        public string WallInsulationAlt {
            get {
                return this.wallInsulationAltField;
            }
            set {
                this.wallInsulationAltField = value;
            }
        }
        
        public double WallAreaAlt {
            get {
                return this.wallAreaAltField;
            }
            set {
                this.wallAreaAltField = value;
            }
        }
        
        public string WindowAreaMain {
            get {
                return this.windowAreaMainField;
            }
            set {
                this.windowAreaMainField = value;
            }
        }
        
        public int DoubleGlazingPercentageMain {
            get {
                return this.doubleGlazingPercentageMainField;
            }
            set {
                this.doubleGlazingPercentageMainField = value;
            }
        }
        
        public string DoubleGlazingInstalledMain {
            get {
                return this.doubleGlazingInstalledMainField;
            }
            set {
                this.doubleGlazingInstalledMainField = value;
            }
        }
        
        public string WindowLocation1 {
            get {
                return this.windowLocation1Field;
            }
            set {
                this.windowLocation1Field = value;
            }
        }
        
        public string WindowLocation2 {
            get {
                return this.windowLocation2Field;
            }
            set {
                this.windowLocation2Field = value;
            }
        }
        
        public string WindowLocation3 {
            get {
                return this.windowLocation3Field;
            }
            set {
                this.windowLocation3Field = value;
            }
        }
        
        public string WindowLocation4 {
            get {
                return this.windowLocation4Field;
            }
            set {
                this.windowLocation4Field = value;
            }
        }
        
        public string WindowLocation5 {
            get {
                return this.windowLocation5Field;
            }
            set {
                this.windowLocation5Field = value;
            }
        }
        
        public string WindowLocation6 {
            get {
                return this.windowLocation6Field;
            }
            set {
                this.windowLocation6Field = value;
            }
        }
        
        public string WindowLocation7 {
            get {
                return this.windowLocation7Field;
            }
            set {
                this.windowLocation7Field = value;
            }
        }
        
        public string WindowLocation8 {
            get {
                return this.windowLocation8Field;
            }
            set {
                this.windowLocation8Field = value;
            }
        }
        
        public string WindowLocation9 {
            get {
                return this.windowLocation9Field;
            }
            set {
                this.windowLocation9Field = value;
            }
        }
        
        public string WindowLocation10 {
            get {
                return this.windowLocation10Field;
            }
            set {
                this.windowLocation10Field = value;
            }
        }
        
        public string WindowLocation11 {
            get {
                return this.windowLocation11Field;
            }
            set {
                this.windowLocation11Field = value;
            }
        }
        
        public string WindowLocation12 {
            get {
                return this.windowLocation12Field;
            }
            set {
                this.windowLocation12Field = value;
            }
        }
        
        public string WindowType1 {
            get {
                return this.windowType1Field;
            }
            set {
                this.windowType1Field = value;
            }
        }
        
        public string WindowType2 {
            get {
                return this.windowType2Field;
            }
            set {
                this.windowType2Field = value;
            }
        }
        
        public string WindowType3 {
            get {
                return this.windowType3Field;
            }
            set {
                this.windowType3Field = value;
            }
        }
        
        public string WindowType4 {
            get {
                return this.windowType4Field;
            }
            set {
                this.windowType4Field = value;
            }
        }
        
        public string WindowType5 {
            get {
                return this.windowType5Field;
            }
            set {
                this.windowType5Field = value;
            }
        }
        
        public string WindowType6 {
            get {
                return this.windowType6Field;
            }
            set {
                this.windowType6Field = value;
            }
        }
        
        public string WindowType7 {
            get {
                return this.windowType7Field;
            }
            set {
                this.windowType7Field = value;
            }
        }
        
        public string WindowType8 {
            get {
                return this.windowType8Field;
            }
            set {
                this.windowType8Field = value;
            }
        }
        
        public string WindowType9 {
            get {
                return this.windowType9Field;
            }
            set {
                this.windowType9Field = value;
            }
        }
        
        public string WindowType10 {
            get {
                return this.windowType10Field;
            }
            set {
                this.windowType10Field = value;
            }
        }
        
        public string WindowType11 {
            get {
                return this.windowType11Field;
            }
            set {
                this.windowType11Field = value;
            }
        }
        
        public string WindowType12 {
            get {
                return this.windowType12Field;
            }
            set {
                this.windowType12Field = value;
            }
        }
        
        public double WindowArea1 {
            get {
                return this.windowArea1Field;
            }
            set {
                this.windowArea1Field = value;
            }
        }
        
        public double WindowArea2 {
            get {
                return this.windowArea2Field;
            }
            set {
                this.windowArea2Field = value;
            }
        }
        
        public double WindowArea3 {
            get {
                return this.windowArea3Field;
            }
            set {
                this.windowArea3Field = value;
            }
        }
        
        public double WindowArea4 {
            get {
                return this.windowArea4Field;
            }
            set {
                this.windowArea4Field = value;
            }
        }
        
        public double WindowArea5 {
            get {
                return this.windowArea5Field;
            }
            set {
                this.windowArea5Field = value;
            }
        }
        
        public double WindowArea6 {
            get {
                return this.windowArea6Field;
            }
            set {
                this.windowArea6Field = value;
            }
        }
        
        public double WindowArea7 {
            get {
                return this.windowArea7Field;
            }
            set {
                this.windowArea7Field = value;
            }
        }
        
        public double WindowArea8 {
            get {
                return this.windowArea8Field;
            }
            set {
                this.windowArea8Field = value;
            }
        }
        
        public double WindowArea9 {
            get {
                return this.windowArea9Field;
            }
            set {
                this.windowArea9Field = value;
            }
        }
        
        public double WindowArea10 {
            get {
                return this.windowArea10Field;
            }
            set {
                this.windowArea10Field = value;
            }
        }
        
        public double WindowArea11 {
            get {
                return this.windowArea11Field;
            }
            set {
                this.windowArea11Field = value;
            }
        }
        
        public double WindowArea12 {
            get {
                return this.windowArea12Field;
            }
            set {
                this.windowArea12Field = value;
            }
        }
        
        public bool Rooflight1 {
            get {
                return this.rooflight1Field;
            }
            set {
                this.rooflight1Field = value;
            }
        }
        
        public bool Rooflight2 {
            get {
                return this.rooflight2Field;
            }
            set {
                this.rooflight2Field = value;
            }
        }
        
        public bool Rooflight3 {
            get {
                return this.rooflight3Field;
            }
            set {
                this.rooflight3Field = value;
            }
        }
        
        public bool Rooflight4 {
            get {
                return this.rooflight4Field;
            }
            set {
                this.rooflight4Field = value;
            }
        }
        
        public bool Rooflight5 {
            get {
                return this.rooflight5Field;
            }
            set {
                this.rooflight5Field = value;
            }
        }
        
        public bool Rooflight6 {
            get {
                return this.rooflight6Field;
            }
            set {
                this.rooflight6Field = value;
            }
        }
        
        public bool Rooflight7 {
            get {
                return this.rooflight7Field;
            }
            set {
                this.rooflight7Field = value;
            }
        }
        
        public bool Rooflight8 {
            get {
                return this.rooflight8Field;
            }
            set {
                this.rooflight8Field = value;
            }
        }
        
        public bool Rooflight9 {
            get {
                return this.rooflight9Field;
            }
            set {
                this.rooflight9Field = value;
            }
        }
        
        public bool Rooflight10 {
            get {
                return this.rooflight10Field;
            }
            set {
                this.rooflight10Field = value;
            }
        }
        
        public bool Rooflight11 {
            get {
                return this.rooflight11Field;
            }
            set {
                this.rooflight11Field = value;
            }
        }
        
        public bool Rooflight12 {
            get {
                return this.rooflight12Field;
            }
            set {
                this.rooflight12Field = value;
            }
        }
        
        public string RoofConstructionMain {
            get {
                return this.roofConstructionMainField;
            }
            set {
                this.roofConstructionMainField = value;
            }
        }
        
        public string RoofInsulationTypeMain {
            get {
                return this.roofInsulationTypeMainField;
            }
            set {
                this.roofInsulationTypeMainField = value;
            }
        }
        
        public string RoofInsulationThicknessMain {
            get {
                return this.roofInsulationThicknessMainField;
            }
            set {
                this.roofInsulationThicknessMainField = value;
            }
        }
        
        public string RoofConstructionExtension {
            get {
                return this.roofConstructionExtensionField;
            }
            set {
                this.roofConstructionExtensionField = value;
            }
        }
        
        public string RoofInsulationTypeExtension {
            get {
                return this.roofInsulationTypeExtensionField;
            }
            set {
                this.roofInsulationTypeExtensionField = value;
            }
        }
        
        public string RoofInsulationThicknessExtension {
            get {
                return this.roofInsulationThicknessExtensionField;
            }
            set {
                this.roofInsulationThicknessExtensionField = value;
            }
        }
        
        public string RoofConstructionExtension2 {
            get {
                return this.roofConstructionExtension2Field;
            }
            set {
                this.roofConstructionExtension2Field = value;
            }
        }
        
        public string RoofInsulationTypeExtension2 {
            get {
                return this.roofInsulationTypeExtension2Field;
            }
            set {
                this.roofInsulationTypeExtension2Field = value;
            }
        }
        
        public string RoofInsulationThicknessExtension2 {
            get {
                return this.roofInsulationThicknessExtension2Field;
            }
            set {
                this.roofInsulationThicknessExtension2Field = value;
            }
        }
        
        public string DimensionType {
            get {
                return this.dimensionTypeField;
            }
            set {
                this.dimensionTypeField = value;
            }
        }
        
        public double BasementFloorArea {
            get {
                return this.basementFloorAreaField;
            }
            set {
                this.basementFloorAreaField = value;
            }
        }
        
        public double BasementFloorHeight {
            get {
                return this.basementFloorHeightField;
            }
            set {
                this.basementFloorHeightField = value;
            }
        }
        
        public double BasementFloorPerimeter {
            get {
                return this.basementFloorPerimeterField;
            }
            set {
                this.basementFloorPerimeterField = value;
            }
        }
        
        public double GroundFloorArea {
            get {
                return this.groundFloorAreaField;
            }
            set {
                this.groundFloorAreaField = value;
            }
        }
        
        public double GroundFloorHeight {
            get {
                return this.groundFloorHeightField;
            }
            set {
                this.groundFloorHeightField = value;
            }
        }
        
        public double GroundFloorPerimeter {
            get {
                return this.groundFloorPerimeterField;
            }
            set {
                this.groundFloorPerimeterField = value;
            }
        }
        
        public double FirstFloorArea {
            get {
                return this.firstFloorAreaField;
            }
            set {
                this.firstFloorAreaField = value;
            }
        }
        
        public double FirstFloorHeight {
            get {
                return this.firstFloorHeightField;
            }
            set {
                this.firstFloorHeightField = value;
            }
        }
        
        public double FirstFloorPerimeter {
            get {
                return this.firstFloorPerimeterField;
            }
            set {
                this.firstFloorPerimeterField = value;
            }
        }
        
        public double SecondFloorArea {
            get {
                return this.secondFloorAreaField;
            }
            set {
                this.secondFloorAreaField = value;
            }
        }
        
        public double SecondFloorHeight {
            get {
                return this.secondFloorHeightField;
            }
            set {
                this.secondFloorHeightField = value;
            }
        }
        
        public double SecondFloorPerimeter {
            get {
                return this.secondFloorPerimeterField;
            }
            set {
                this.secondFloorPerimeterField = value;
            }
        }
        
        public double ThirdFloorArea {
            get {
                return this.thirdFloorAreaField;
            }
            set {
                this.thirdFloorAreaField = value;
            }
        }
        
        public double ThirdFloorHeight {
            get {
                return this.thirdFloorHeightField;
            }
            set {
                this.thirdFloorHeightField = value;
            }
        }
        
        public double ThirdFloorPerimeter {
            get {
                return this.thirdFloorPerimeterField;
            }
            set {
                this.thirdFloorPerimeterField = value;
            }
        }
        
        public double FourthFloorArea {
            get {
                return this.fourthFloorAreaField;
            }
            set {
                this.fourthFloorAreaField = value;
            }
        }
        
        public double FourthFloorHeight {
            get {
                return this.fourthFloorHeightField;
            }
            set {
                this.fourthFloorHeightField = value;
            }
        }
        
        public double FourthFloorPerimeter {
            get {
                return this.fourthFloorPerimeterField;
            }
            set {
                this.fourthFloorPerimeterField = value;
            }
        }
        
        public double FifthFloorArea {
            get {
                return this.fifthFloorAreaField;
            }
            set {
                this.fifthFloorAreaField = value;
            }
        }
        
        public double FifthFloorHeight {
            get {
                return this.fifthFloorHeightField;
            }
            set {
                this.fifthFloorHeightField = value;
            }
        }
        
        public double FifthFloorPerimeter {
            get {
                return this.fifthFloorPerimeterField;
            }
            set {
                this.fifthFloorPerimeterField = value;
            }
        }
        
        public double SixthFloorArea {
            get {
                return this.sixthFloorAreaField;
            }
            set {
                this.sixthFloorAreaField = value;
            }
        }
        
        public double SixthFloorHeight {
            get {
                return this.sixthFloorHeightField;
            }
            set {
                this.sixthFloorHeightField = value;
            }
        }
        
        public double SixthFloorPerimeter {
            get {
                return this.sixthFloorPerimeterField;
            }
            set {
                this.sixthFloorPerimeterField = value;
            }
        }
        
        public double SeventhFloorArea {
            get {
                return this.seventhFloorAreaField;
            }
            set {
                this.seventhFloorAreaField = value;
            }
        }
        
        public double SeventhFloorHeight {
            get {
                return this.seventhFloorHeightField;
            }
            set {
                this.seventhFloorHeightField = value;
            }
        }
        
        public double SeventhFloorPerimeter {
            get {
                return this.seventhFloorPerimeterField;
            }
            set {
                this.seventhFloorPerimeterField = value;
            }
        }
        
        public double RoofFloorArea {
            get {
                return this.roofFloorAreaField;
            }
            set {
                this.roofFloorAreaField = value;
            }
        }
        
        public double GroundFloorAreaExtension {
            get {
                return this.groundFloorAreaExtensionField;
            }
            set {
                this.groundFloorAreaExtensionField = value;
            }
        }
        
        public double GroundFloorHeightExtension {
            get {
                return this.groundFloorHeightExtensionField;
            }
            set {
                this.groundFloorHeightExtensionField = value;
            }
        }
        
        public double GroundFloorPerimeterExtension {
            get {
                return this.groundFloorPerimeterExtensionField;
            }
            set {
                this.groundFloorPerimeterExtensionField = value;
            }
        }
        
        public double FirstFloorAreaExtension {
            get {
                return this.firstFloorAreaExtensionField;
            }
            set {
                this.firstFloorAreaExtensionField = value;
            }
        }
        
        public double FirstFloorHeightExtension {
            get {
                return this.firstFloorHeightExtensionField;
            }
            set {
                this.firstFloorHeightExtensionField = value;
            }
        }
        
        public double FirstFloorPerimeterExtension {
            get {
                return this.firstFloorPerimeterExtensionField;
            }
            set {
                this.firstFloorPerimeterExtensionField = value;
            }
        }
        
        public double SecondFloorAreaExtension {
            get {
                return this.secondFloorAreaExtensionField;
            }
            set {
                this.secondFloorAreaExtensionField = value;
            }
        }
        
        public double SecondFloorHeightExtension {
            get {
                return this.secondFloorHeightExtensionField;
            }
            set {
                this.secondFloorHeightExtensionField = value;
            }
        }
        
        public double SecondFloorPerimeterExtension {
            get {
                return this.secondFloorPerimeterExtensionField;
            }
            set {
                this.secondFloorPerimeterExtensionField = value;
            }
        }
        
        public double ThirdFloorAreaExtension {
            get {
                return this.thirdFloorAreaExtensionField;
            }
            set {
                this.thirdFloorAreaExtensionField = value;
            }
        }
        
        public double ThirdFloorHeightExtension {
            get {
                return this.thirdFloorHeightExtensionField;
            }
            set {
                this.thirdFloorHeightExtensionField = value;
            }
        }
        
        public double ThirdFloorPerimeterExtension {
            get {
                return this.thirdFloorPerimeterExtensionField;
            }
            set {
                this.thirdFloorPerimeterExtensionField = value;
            }
        }
        
        public double FourthFloorAreaExtension {
            get {
                return this.fourthFloorAreaExtensionField;
            }
            set {
                this.fourthFloorAreaExtensionField = value;
            }
        }
        
        public double FourthFloorHeightExtension {
            get {
                return this.fourthFloorHeightExtensionField;
            }
            set {
                this.fourthFloorHeightExtensionField = value;
            }
        }
        
        public double FourthFloorPerimeterExtension {
            get {
                return this.fourthFloorPerimeterExtensionField;
            }
            set {
                this.fourthFloorPerimeterExtensionField = value;
            }
        }
        
        public double FifthFloorAreaExtension {
            get {
                return this.fifthFloorAreaExtensionField;
            }
            set {
                this.fifthFloorAreaExtensionField = value;
            }
        }
        
        public double FifthFloorHeightExtension {
            get {
                return this.fifthFloorHeightExtensionField;
            }
            set {
                this.fifthFloorHeightExtensionField = value;
            }
        }
        
        public double FifthFloorPerimeterExtension {
            get {
                return this.fifthFloorPerimeterExtensionField;
            }
            set {
                this.fifthFloorPerimeterExtensionField = value;
            }
        }
        
        public double SixthFloorAreaExtension {
            get {
                return this.sixthFloorAreaExtensionField;
            }
            set {
                this.sixthFloorAreaExtensionField = value;
            }
        }
        
        public double SixthFloorHeightExtension {
            get {
                return this.sixthFloorHeightExtensionField;
            }
            set {
                this.sixthFloorHeightExtensionField = value;
            }
        }
        
        public double SixthFloorPerimeterExtension {
            get {
                return this.sixthFloorPerimeterExtensionField;
            }
            set {
                this.sixthFloorPerimeterExtensionField = value;
            }
        }
        
        public double SeventhFloorAreaExtension {
            get {
                return this.seventhFloorAreaExtensionField;
            }
            set {
                this.seventhFloorAreaExtensionField = value;
            }
        }
        
        public double SeventhFloorHeightExtension {
            get {
                return this.seventhFloorHeightExtensionField;
            }
            set {
                this.seventhFloorHeightExtensionField = value;
            }
        }
        
        public double SeventhFloorPerimeterExtension {
            get {
                return this.seventhFloorPerimeterExtensionField;
            }
            set {
                this.seventhFloorPerimeterExtensionField = value;
            }
        }
        
        public double RoofFloorAreaExtension {
            get {
                return this.roofFloorAreaExtensionField;
            }
            set {
                this.roofFloorAreaExtensionField = value;
            }
        }
        
        public double GroundFloorAreaExtension2 {
            get {
                return this.groundFloorAreaExtension2Field;
            }
            set {
                this.groundFloorAreaExtension2Field = value;
            }
        }
        
        public double GroundFloorHeightExtension2 {
            get {
                return this.groundFloorHeightExtension2Field;
            }
            set {
                this.groundFloorHeightExtension2Field = value;
            }
        }
        
        public double GroundFloorPerimeterExtension2 {
            get {
                return this.groundFloorPerimeterExtension2Field;
            }
            set {
                this.groundFloorPerimeterExtension2Field = value;
            }
        }
        
        public double FirstFloorAreaExtension2 {
            get {
                return this.firstFloorAreaExtension2Field;
            }
            set {
                this.firstFloorAreaExtension2Field = value;
            }
        }
        
        public double FirstFloorHeightExtension2 {
            get {
                return this.firstFloorHeightExtension2Field;
            }
            set {
                this.firstFloorHeightExtension2Field = value;
            }
        }
        
        public double FirstFloorPerimeterExtension2 {
            get {
                return this.firstFloorPerimeterExtension2Field;
            }
            set {
                this.firstFloorPerimeterExtension2Field = value;
            }
        }
        
        public double SecondFloorAreaExtension2 {
            get {
                return this.secondFloorAreaExtension2Field;
            }
            set {
                this.secondFloorAreaExtension2Field = value;
            }
        }
        
        public double SecondFloorHeightExtension2 {
            get {
                return this.secondFloorHeightExtension2Field;
            }
            set {
                this.secondFloorHeightExtension2Field = value;
            }
        }
        
        public double SecondFloorPerimeterExtension2 {
            get {
                return this.secondFloorPerimeterExtension2Field;
            }
            set {
                this.secondFloorPerimeterExtension2Field = value;
            }
        }
        
        public double ThirdFloorAreaExtension2 {
            get {
                return this.thirdFloorAreaExtension2Field;
            }
            set {
                this.thirdFloorAreaExtension2Field = value;
            }
        }
        
        public double ThirdFloorHeightExtension2 {
            get {
                return this.thirdFloorHeightExtension2Field;
            }
            set {
                this.thirdFloorHeightExtension2Field = value;
            }
        }
        
        public double ThirdFloorPerimeterExtension2 {
            get {
                return this.thirdFloorPerimeterExtension2Field;
            }
            set {
                this.thirdFloorPerimeterExtension2Field = value;
            }
        }
        
        public double FourthFloorAreaExtension2 {
            get {
                return this.fourthFloorAreaExtension2Field;
            }
            set {
                this.fourthFloorAreaExtension2Field = value;
            }
        }
        
        public double FourthFloorHeightExtension2 {
            get {
                return this.fourthFloorHeightExtension2Field;
            }
            set {
                this.fourthFloorHeightExtension2Field = value;
            }
        }
        
        public double FourthFloorPerimeterExtension2 {
            get {
                return this.fourthFloorPerimeterExtension2Field;
            }
            set {
                this.fourthFloorPerimeterExtension2Field = value;
            }
        }
        
        public double FifthFloorAreaExtension2 {
            get {
                return this.fifthFloorAreaExtension2Field;
            }
            set {
                this.fifthFloorAreaExtension2Field = value;
            }
        }
        
        public double FifthFloorHeightExtension2 {
            get {
                return this.fifthFloorHeightExtension2Field;
            }
            set {
                this.fifthFloorHeightExtension2Field = value;
            }
        }
        
        public double FifthFloorPerimeterExtension2 {
            get {
                return this.fifthFloorPerimeterExtension2Field;
            }
            set {
                this.fifthFloorPerimeterExtension2Field = value;
            }
        }
        
        public double SixthFloorAreaExtension2 {
            get {
                return this.sixthFloorAreaExtension2Field;
            }
            set {
                this.sixthFloorAreaExtension2Field = value;
            }
        }
        
        public double SixthFloorHeightExtension2 {
            get {
                return this.sixthFloorHeightExtension2Field;
            }
            set {
                this.sixthFloorHeightExtension2Field = value;
            }
        }
        
        public double SixthFloorPerimeterExtension2 {
            get {
                return this.sixthFloorPerimeterExtension2Field;
            }
            set {
                this.sixthFloorPerimeterExtension2Field = value;
            }
        }
        
        public double SeventhFloorAreaExtension2 {
            get {
                return this.seventhFloorAreaExtension2Field;
            }
            set {
                this.seventhFloorAreaExtension2Field = value;
            }
        }
        
        public double SeventhFloorHeightExtension2 {
            get {
                return this.seventhFloorHeightExtension2Field;
            }
            set {
                this.seventhFloorHeightExtension2Field = value;
            }
        }
        
        public double SeventhFloorPerimeterExtension2 {
            get {
                return this.seventhFloorPerimeterExtension2Field;
            }
            set {
                this.seventhFloorPerimeterExtension2Field = value;
            }
        }
        
        public double RoofFloorAreaExtension2 {
            get {
                return this.roofFloorAreaExtension2Field;
            }
            set {
                this.roofFloorAreaExtension2Field = value;
            }
        }
        
        public double ConservatoryArea {
            get {
                return this.conservatoryAreaField;
            }
            set {
                this.conservatoryAreaField = value;
            }
        }
        
        public string ConservatoryHeight {
            get {
                return this.conservatoryHeightField;
            }
            set {
                this.conservatoryHeightField = value;
            }
        }
        
        public double ConservatoryPerimeter {
            get {
                return this.conservatoryPerimeterField;
            }
            set {
                this.conservatoryPerimeterField = value;
            }
        }
        
        public bool ConservatoryDoubleGlazed {
            get {
                return this.conservatoryDoubleGlazedField;
            }
            set {
                this.conservatoryDoubleGlazedField = value;
            }
        }
        
        public string BlockCorridorType {
            get {
                return this.blockCorridorTypeField;
            }
            set {
                this.blockCorridorTypeField = value;
            }
        }
        
        public double BlockWallLength {
            get {
                return this.blockWallLengthField;
            }
            set {
                this.blockWallLengthField = value;
            }
        }
        
        public int BlockFloorLevel {
            get {
                return this.blockFloorLevelField;
            }
            set {
                this.blockFloorLevelField = value;
            }
        }
        
        public int BlockNoOfStoreys {
            get {
                return this.blockNoOfStoreysField;
            }
            set {
                this.blockNoOfStoreysField = value;
            }
        }
        
        public string BlockFloorType {
            get {
                return this.blockFloorTypeField;
            }
            set {
                this.blockFloorTypeField = value;
            }
        }
        
        public string PrimaryHeatingType1 {
            get {
                return this.primaryHeatingType1Field;
            }
            set {
                this.primaryHeatingType1Field = value;
            }
        }
        
        public string PrimaryHeatingType2 {
            get {
                return this.primaryHeatingType2Field;
            }
            set {
                this.primaryHeatingType2Field = value;
            }
        }
        
        public string CHPFuel {
            get {
                return this.cHPFuelField;
            }
            set {
                this.cHPFuelField = value;
            }
        }
        
        public string BoilerSelect {
            get {
                return this.boilerSelectField;
            }
            set {
                this.boilerSelectField = value;
            }
        }
        
        public string BoilerManufacturer {
            get {
                return this.boilerManufacturerField;
            }
            set {
                this.boilerManufacturerField = value;
            }
        }
        
        public string BoilerModel {
            get {
                return this.boilerModelField;
            }
            set {
                this.boilerModelField = value;
            }
        }
        
        public string BoilerVersion {
            get {
                return this.boilerVersionField;
            }
            set {
                this.boilerVersionField = value;
            }
        }
        
        public double BoilerEfficiency {
            get {
                return this.boilerEfficiencyField;
            }
            set {
                this.boilerEfficiencyField = value;
            }
        }
        
        public string PrimaryHeatingType3 {
            get {
                return this.primaryHeatingType3Field;
            }
            set {
                this.primaryHeatingType3Field = value;
            }
        }
        
        public string PrimaryHeatingType4 {
            get {
                return this.primaryHeatingType4Field;
            }
            set {
                this.primaryHeatingType4Field = value;
            }
        }
        
        public string PrimaryHeatingEmitterType {
            get {
                return this.primaryHeatingEmitterTypeField;
            }
            set {
                this.primaryHeatingEmitterTypeField = value;
            }
        }
        
        public bool MainsGasAvailable {
            get {
                return this.mainsGasAvailableField;
            }
            set {
                this.mainsGasAvailableField = value;
            }
        }
        
        public string MainsDistributionType {
            get {
                return this.mainsDistributionTypeField;
            }
            set {
                this.mainsDistributionTypeField = value;
            }
        }
        
        public double CHPfraction {
            get {
                return this.cHPfractionField;
            }
            set {
                this.cHPfractionField = value;
            }
        }
        
        public double CHPElectricalEfficiency {
            get {
                return this.cHPElectricalEfficiencyField;
            }
            set {
                this.cHPElectricalEfficiencyField = value;
            }
        }
        
        public double CHPHeatEfficiency {
            get {
                return this.cHPHeatEfficiencyField;
            }
            set {
                this.cHPHeatEfficiencyField = value;
            }
        }
        
        public string PrimaryHeatingControlType {
            get {
                return this.primaryHeatingControlTypeField;
            }
            set {
                this.primaryHeatingControlTypeField = value;
            }
        }
        
        public string SecondaryHeatingType1 {
            get {
                return this.secondaryHeatingType1Field;
            }
            set {
                this.secondaryHeatingType1Field = value;
            }
        }
        
        public string SecondaryHeatingType2 {
            get {
                return this.secondaryHeatingType2Field;
            }
            set {
                this.secondaryHeatingType2Field = value;
            }
        }
        
        public string WaterHeatingType {
            get {
                return this.waterHeatingTypeField;
            }
            set {
                this.waterHeatingTypeField = value;
            }
        }
        
        public string CylinderSize {
            get {
                return this.cylinderSizeField;
            }
            set {
                this.cylinderSizeField = value;
            }
        }
        
        public string CylinderInsulationType {
            get {
                return this.cylinderInsulationTypeField;
            }
            set {
                this.cylinderInsulationTypeField = value;
            }
        }
        
        public string CylinderInsulationThickness {
            get {
                return this.cylinderInsulationThicknessField;
            }
            set {
                this.cylinderInsulationThicknessField = value;
            }
        }
        
        public bool CylinderStatPresent {
            get {
                return this.cylinderStatPresentField;
            }
            set {
                this.cylinderStatPresentField = value;
            }
        }
        
        public bool SolarHeatingPresent {
            get {
                return this.solarHeatingPresentField;
            }
            set {
                this.solarHeatingPresentField = value;
            }
        }
        
        public string FlueType {
            get {
                return this.flueTypeField;
            }
            set {
                this.flueTypeField = value;
            }
        }
        
        public bool FanAssistedPresent {
            get {
                return this.fanAssistedPresentField;
            }
            set {
                this.fanAssistedPresentField = value;
            }
        }
        
        public string MeterType {
            get {
                return this.meterTypeField;
            }
            set {
                this.meterTypeField = value;
            }
        }
        
        public int NoOfHeatedRooms {
            get {
                return this.noOfHeatedRoomsField;
            }
            set {
                this.noOfHeatedRoomsField = value;
            }
        }
        
        public string BoilerDatabaseVersion {
            get {
                return this.boilerDatabaseVersionField;
            }
            set {
                this.boilerDatabaseVersionField = value;
            }
        }

        public object BoilerDatabaseDate {
            get {
                return this.boilerDatabaseDateField;
            }
            set {
                this.boilerDatabaseDateField = value;
            }
        }

        public long BoilerCode {
            get {
                return this.boilerCodeField;
            }
            set {
                this.boilerCodeField = value;
            }
        }

        public bool AutoFanAssisted {
            get {
                return this.autoFanAssistedField;
            }
            set {
                this.autoFanAssistedField = value;
            }
        }

        public int NoOfWarmAir {
            get {
                return this.noOfWarmAirField;
            }
            set {
                this.noOfWarmAirField = value;
            }
        }

        public int PrimaryHeatingGroup {
            get {
                return this.primaryHeatingGroupField;
            }
            set {
                this.primaryHeatingGroupField = value;
            }
        }

        public bool CondensingBoiler {
            get {
                return this.condensingBoilerField;
            }
            set {
                this.condensingBoilerField = value;
            }
        }

        public long HeatingCodePrimary {
            get {
                return this.heatingCodePrimaryField;
            }
            set {
                this.heatingCodePrimaryField = value;
            }
        }

        public long FuelCodePrimary {
            get {
                return this.fuelCodePrimaryField;
            }
            set {
                this.fuelCodePrimaryField = value;
            }
        }

        public long HeatingCodeControls {
            get {
                return this.heatingCodeControlsField;
            }
            set {
                this.heatingCodeControlsField = value;
            }
        }

        public long HeatingCodeSecondary {
            get {
                return this.heatingCodeSecondaryField;
            }
            set {
                this.heatingCodeSecondaryField = value;
            }
        }

        public long FuelCodeSecondary {
            get {
                return this.fuelCodeSecondaryField;
            }
            set {
                this.fuelCodeSecondaryField = value;
            }
        }

        public long HeatingCodeWater {
            get {
                return this.heatingCodeWaterField;
            }
            set {
                this.heatingCodeWaterField = value;
            }
        }

        public long FuelCodeWater {
            get {
                return this.fuelCodeWaterField;
            }
            set {
                this.fuelCodeWaterField = value;
            }
        }

        public string WaterHeatingFuel {
            get {
                return this.waterHeatingFuelField;
            }
            set {
                this.waterHeatingFuelField = value;
            }
        }

        public string _StoreType {
            get {
                return this._StoreTypeField;
            }
            set {
                this._StoreTypeField = value;
            }
        }

        public double _StoreVolume {
            get {
                return this._StoreVolumeField;
            }
            set {
                this._StoreVolumeField = value;
            }
        }

        public string _StoreInsulationType {
            get {
                return this._StoreInsulationTypeField;
            }
            set {
                this._StoreInsulationTypeField = value;
            }
        }

        public double _StoreInsulationThickness {
            get {
                return this._StoreInsulationThicknessField;
            }
            set {
                this._StoreInsulationThicknessField = value;
            }
        }

        public string _LastYearOfManufacture {
            get {
                return this._LastYearOfManufactureField;
            }
            set {
                this._LastYearOfManufactureField = value;
            }
        }

        public string _MainType {
            get {
                return this._MainTypeField;
            }
            set {
                this._MainTypeField = value;
            }
        }

        public bool _AutoCombi {
            get {
                return this._AutoCombiField;
            }
            set {
                this._AutoCombiField = value;
            }
        }

        public bool _StorageCombi {
            get {
                return this._StorageCombiField;
            }
            set {
                this._StorageCombiField = value;
            }
        }

        public bool _Combi {
            get {
                return this._CombiField;
            }
            set {
                this._CombiField = value;
            }
        }

        public string _FlueType {
            get {
                return this._FlueTypeField;
            }
            set {
                this._FlueTypeField = value;
            }
        }

        public bool _FanAssisted {
            get {
                return this._FanAssistedField;
            }
            set {
                this._FanAssistedField = value;
            }
        }

        public bool ApplySecondaryGlazing {
            get {
                return this.applySecondaryGlazingField;
            }
            set {
                this.applySecondaryGlazingField = value;
            }
        }
        
        public double SAPValue {
            get {
                return this.sAPValueField;
            }
            set {
                this.sAPValueField = value;
            }
        }
        
        public int SAPrating {
            get {
                return this.sAPratingField;
            }
            set {
                this.sAPratingField = value;
            }
        }
        
        public string SAPBand {
            get {
                return this.sAPBandField;
            }
            set {
                this.sAPBandField = value;
            }
        }
        
        public double EIValue {
            get {
                return this.eIValueField;
            }
            set {
                this.eIValueField = value;
            }
        }
        
        public int EIRating {
            get {
                return this.eIRatingField;
            }
            set {
                this.eIRatingField = value;
            }
        }
        
        public string EIBand {
            get {
                return this.eIBandField;
            }
            set {
                this.eIBandField = value;
            }
        }
        
        public double DERValue {
            get {
                return this.dERValueField;
            }
            set {
                this.dERValueField = value;
            }
        }
        
        public double DERrating {
            get {
                return this.dERratingField;
            }
            set {
                this.dERratingField = value;
            }
        }
        
        public double TERValue {
            get {
                return this.tERValueField;
            }
            set {
                this.tERValueField = value;
            }
        }
        
        public double TERRating {
            get {
                return this.tERRatingField;
            }
            set {
                this.tERRatingField = value;
            }
        }
        
        public double EnergyCost {
            get {
                return this.energyCostField;
            }
            set {
                this.energyCostField = value;
            }
        }
        
        public double PrimaryEnergy {
            get {
                return this.primaryEnergyField;
            }
            set {
                this.primaryEnergyField = value;
            }
        }
        
        public double PrimaryEnergyM2 {
            get {
                return this.primaryEnergyM2Field;
            }
            set {
                this.primaryEnergyM2Field = value;
            }
        }
        
        public double CO2Emissions {
            get {
                return this.cO2EmissionsField;
            }
            set {
                this.cO2EmissionsField = value;
            }
        }
        
        public double _DGPercentage {
            get {
                return this._DGPercentageField;
            }
            set {
                this._DGPercentageField = value;
            }
        }
        
        public double _SGPercentage {
            get {
                return this._SGPercentageField;
            }
            set {
                this._SGPercentageField = value;
            }
        }
        
        public double _PercentDraughtStripped {
            get {
                return this._PercentDraughtStrippedField;
            }
            set {
                this._PercentDraughtStrippedField = value;
            }
        }
        
        public double _AverageWindowUValue {
            get {
                return this._AverageWindowUValueField;
            }
            set {
                this._AverageWindowUValueField = value;
            }
        }
        
        public string TransactionType {
            get {
                return this.transactionTypeField;
            }
            set {
                this.transactionTypeField = value;
            }
        }
        
        public string ConservatoryType {
            get {
                return this.conservatoryTypeField;
            }
            set {
                this.conservatoryTypeField = value;
            }
        }
        
        public string TerrainType {
            get {
                return this.terrainTypeField;
            }
            set {
                this.terrainTypeField = value;
            }
        }
        
        public bool WTPresent {
            get {
                return this.wTPresentField;
            }
            set {
                this.wTPresentField = value;
            }
        }
        
        public string BasementFloorInsulation {
            get {
                return this.basementFloorInsulationField;
            }
            set {
                this.basementFloorInsulationField = value;
            }
        }
        
        public string GroundFloorConstruction {
            get {
                return this.groundFloorConstructionField;
            }
            set {
                this.groundFloorConstructionField = value;
            }
        }
        
        public string GroundFloorInsulation {
            get {
                return this.groundFloorInsulationField;
            }
            set {
                this.groundFloorInsulationField = value;
            }
        }
        
        public string FirstFloorInsulation {
            get {
                return this.firstFloorInsulationField;
            }
            set {
                this.firstFloorInsulationField = value;
            }
        }
        
        public string GroundFloorConstructionExtension {
            get {
                return this.groundFloorConstructionExtensionField;
            }
            set {
                this.groundFloorConstructionExtensionField = value;
            }
        }
        
        public string GroundFloorInsulationExtension {
            get {
                return this.groundFloorInsulationExtensionField;
            }
            set {
                this.groundFloorInsulationExtensionField = value;
            }
        }
        
        public string GroundFloorConstructionExtension2 {
            get {
                return this.groundFloorConstructionExtension2Field;
            }
            set {
                this.groundFloorConstructionExtension2Field = value;
            }
        }
        
        public string GroundFloorInsulationExtension2 {
            get {
                return this.groundFloorInsulationExtension2Field;
            }
            set {
                this.groundFloorInsulationExtension2Field = value;
            }
        }

        public string RoomsInRoofInsulationTypeMain {
            get {
                return this.roomsInRoofInsulationTypeMainField;
            }
            set {
                this.roomsInRoofInsulationTypeMainField = value;
            }
        }

        public string RoomsInRoofInsulationThicknessMain {
            get {
                return this.roomsInRoofInsulationThicknessMainField;
            }
            set {
                this.roomsInRoofInsulationThicknessMainField = value;
            }
        }

        public string RoomsInRoofInsulationTypeExtension {
            get {
                return this.roomsInRoofInsulationTypeExtensionField;
            }
            set {
                this.roomsInRoofInsulationTypeExtensionField = value;
            }
        }

        public string RoomsInRoofInsulationThicknessExtension {
            get {
                return this.roomsInRoofInsulationThicknessExtensionField;
            }
            set {
                this.roomsInRoofInsulationThicknessExtensionField = value;
            }
        }

        public string RoomsInRoofInsulationTypeExtension2 {
            get {
                return this.roomsInRoofInsulationTypeExtension2Field;
            }
            set {
                this.roomsInRoofInsulationTypeExtension2Field = value;
            }
        }

        public string RoomsInRoofInsulationThicknessExtension2 {
            get {
                return this.roomsInRoofInsulationThicknessExtension2Field;
            }
            set {
                this.roomsInRoofInsulationThicknessExtension2Field = value;
            }
        }

        public string DoubleGlazingTypeMain {
            get {
                return this.doubleGlazingTypeMainField;
            }
            set {
                this.doubleGlazingTypeMainField = value;
            }
        }
        
        public bool DoubleGlazingMultipleMain {
            get {
                return this.doubleGlazingMultipleMainField;
            }
            set {
                this.doubleGlazingMultipleMainField = value;
            }
        }
        
        public bool RoofAccessMain {
            get {
                return this.roofAccessMainField;
            }
            set {
                this.roofAccessMainField = value;
            }
        }
        
        public bool RoofAccessExtension {
            get {
                return this.roofAccessExtensionField;
            }
            set {
                this.roofAccessExtensionField = value;
            }
        }
        
        public bool RoofAccessExtension2 {
            get {
                return this.roofAccessExtension2Field;
            }
            set {
                this.roofAccessExtension2Field = value;
            }
        }
        
        public bool RoofInsulationExtraMain {
            get {
                return this.roofInsulationExtraMainField;
            }
            set {
                this.roofInsulationExtraMainField = value;
            }
        }
        
        public bool RoofInsulationExtraExtension {
            get {
                return this.roofInsulationExtraExtensionField;
            }
            set {
                this.roofInsulationExtraExtensionField = value;
            }
        }
        
        public bool RoofInsulationExtraExtension2 {
            get {
                return this.roofInsulationExtraExtension2Field;
            }
            set {
                this.roofInsulationExtraExtension2Field = value;
            }
        }
        
        public bool WelshEPC {
            get {
                return this.welshEPCField;
            }
            set {
                this.welshEPCField = value;
            }
        }
        
        public bool ScotlandCR {
            get {
                return this.scotlandCRField;
            }
            set {
                this.scotlandCRField = value;
            }
        }
        
        public bool ScotlandER {
            get {
                return this.scotlandERField;
            }
            set {
                this.scotlandERField = value;
            }
        }
        
        public string RPD {
            get {
                return this.rPDField;
            }
            set {
                this.rPDField = value;
            }
        }
        
        public string PrimaryHeatingType2RDSAP {
            get {
                return this.primaryHeatingType2RDSAPField;
            }
            set {
                this.primaryHeatingType2RDSAPField = value;
            }
        }
        
        public string WaterHeatingTypeRDSAP {
            get {
                return this.waterHeatingTypeRDSAPField;
            }
            set {
                this.waterHeatingTypeRDSAPField = value;
            }
        }
        
        public string WallInsulationEvidenceMain {
            get {
                return this.wallInsulationEvidenceMainField;
            }
            set {
                this.wallInsulationEvidenceMainField = value;
            }
        }
        
        public string WallInsulationEvidenceExtension {
            get {
                return this.wallInsulationEvidenceExtensionField;
            }
            set {
                this.wallInsulationEvidenceExtensionField = value;
            }
        }
        
        public string WallInsulationEvidenceExtension2 {
            get {
                return this.wallInsulationEvidenceExtension2Field;
            }
            set {
                this.wallInsulationEvidenceExtension2Field = value;
            }
        }
        
        public string WallInsulationEvidenceAlt {
            get {
                return this.wallInsulationEvidenceAltField;
            }
            set {
                this.wallInsulationEvidenceAltField = value;
            }
        }
        
        public string BasementFloorInsulationEvidence {
            get {
                return this.basementFloorInsulationEvidenceField;
            }
            set {
                this.basementFloorInsulationEvidenceField = value;
            }
        }
        
        public string GroundFloorInsulationEvidence {
            get {
                return this.groundFloorInsulationEvidenceField;
            }
            set {
                this.groundFloorInsulationEvidenceField = value;
            }
        }
        
        public string FirstFloorInsulationEvidence {
            get {
                return this.firstFloorInsulationEvidenceField;
            }
            set {
                this.firstFloorInsulationEvidenceField = value;
            }
        }
        
        public string GroundFloorInsulationEvidenceExtension {
            get {
                return this.groundFloorInsulationEvidenceExtensionField;
            }
            set {
                this.groundFloorInsulationEvidenceExtensionField = value;
            }
        }
        
        public string GroundFloorInsulationEvidenceExtension2 {
            get {
                return this.groundFloorInsulationEvidenceExtension2Field;
            }
            set {
                this.groundFloorInsulationEvidenceExtension2Field = value;
            }
        }
        
        public string RoofInsulationEvidenceMain {
            get {
                return this.roofInsulationEvidenceMainField;
            }
            set {
                this.roofInsulationEvidenceMainField = value;
            }
        }
        
        public string RoofInsulationEvidenceExtension {
            get {
                return this.roofInsulationEvidenceExtensionField;
            }
            set {
                this.roofInsulationEvidenceExtensionField = value;
            }
        }
        
        public string RoofInsulationEvidenceExtension2 {
            get {
                return this.roofInsulationEvidenceExtension2Field;
            }
            set {
                this.roofInsulationEvidenceExtension2Field = value;
            }
        }
        
        public string RoomsInRoofInsulationEvidenceMain {
            get {
                return this.roomsInRoofInsulationEvidenceMainField;
            }
            set {
                this.roomsInRoofInsulationEvidenceMainField = value;
            }
        }
        
        public string RoomsInRoofInsulationEvidenceExtension {
            get {
                return this.roomsInRoofInsulationEvidenceExtensionField;
            }
            set {
                this.roomsInRoofInsulationEvidenceExtensionField = value;
            }
        }
        
        public string RoomsInRoofInsulationEvidenceExtension2 {
            get {
                return this.roomsInRoofInsulationEvidenceExtension2Field;
            }
            set {
                this.roomsInRoofInsulationEvidenceExtension2Field = value;
            }
        }
        
        public double _PVPower {
            get {
                return this._PVPowerField;
            }
            set {
                this._PVPowerField = value;
            }
        }
        
        public double _WallUValueMain {
            get {
                return this._WallUValueMainField;
            }
            set {
                this._WallUValueMainField = value;
            }
        }
        
        public double _WallUValueExtension {
            get {
                return this._WallUValueExtensionField;
            }
            set {
                this._WallUValueExtensionField = value;
            }
        }
        
        public double _WallUValueExtension2 {
            get {
                return this._WallUValueExtension2Field;
            }
            set {
                this._WallUValueExtension2Field = value;
            }
        }
        
        public double _WallUValueAlt {
            get {
                return this._WallUValueAltField;
            }
            set {
                this._WallUValueAltField = value;
            }
        }
        
        public bool _TripleGlazed {
            get {
                return this._TripleGlazedField;
            }
            set {
                this._TripleGlazedField = value;
            }
        }
        
        public bool _DoubleGlazed {
            get {
                return this._DoubleGlazedField;
            }
            set {
                this._DoubleGlazedField = value;
            }
        }
        
        public bool _SecondaryGlazed {
            get {
                return this._SecondaryGlazedField;
            }
            set {
                this._SecondaryGlazedField = value;
            }
        }
        
        public double _RoofArea {
            get {
                return this._RoofAreaField;
            }
            set {
                this._RoofAreaField = value;
            }
        }
        
        public double _RoofAreaExtension {
            get {
                return this._RoofAreaExtensionField;
            }
            set {
                this._RoofAreaExtensionField = value;
            }
        }
        
        public double _RoofAreaExtension2 {
            get {
                return this._RoofAreaExtension2Field;
            }
            set {
                this._RoofAreaExtension2Field = value;
            }
        }
        
        public double _RoofUValue {
            get {
                return this._RoofUValueField;
            }
            set {
                this._RoofUValueField = value;
            }
        }
        
        public double _RoofUValueExtension {
            get {
                return this._RoofUValueExtensionField;
            }
            set {
                this._RoofUValueExtensionField = value;
            }
        }
        
        public double _RoofUValueExtension2 {
            get {
                return this._RoofUValueExtension2Field;
            }
            set {
                this._RoofUValueExtension2Field = value;
            }
        }
        
        public double _RoofWallArea {
            get {
                return this._RoofWallAreaField;
            }
            set {
                this._RoofWallAreaField = value;
            }
        }
        
        public double _RoofWallAreaExtension {
            get {
                return this._RoofWallAreaExtensionField;
            }
            set {
                this._RoofWallAreaExtensionField = value;
            }
        }
        
        public double _RoofWallAreaExtension2 {
            get {
                return this._RoofWallAreaExtension2Field;
            }
            set {
                this._RoofWallAreaExtension2Field = value;
            }
        }
        
        public double _RoofCeilingUValue {
            get {
                return this._RoofCeilingUValueField;
            }
            set {
                this._RoofCeilingUValueField = value;
            }
        }
        
        public double _RoofCeilingUValueExtension {
            get {
                return this._RoofCeilingUValueExtensionField;
            }
            set {
                this._RoofCeilingUValueExtensionField = value;
            }
        }
        
        public double _RoofCeilingUValueExtension2 {
            get {
                return this._RoofCeilingUValueExtension2Field;
            }
            set {
                this._RoofCeilingUValueExtension2Field = value;
            }
        }
        
        public double _RoofWallUValue {
            get {
                return this._RoofWallUValueField;
            }
            set {
                this._RoofWallUValueField = value;
            }
        }
        
        public double _RoofWallUValueExtension {
            get {
                return this._RoofWallUValueExtensionField;
            }
            set {
                this._RoofWallUValueExtensionField = value;
            }
        }
        
        public double _RoofWallUValueExtension2 {
            get {
                return this._RoofWallUValueExtension2Field;
            }
            set {
                this._RoofWallUValueExtension2Field = value;
            }
        }
    }
}

#pragma warning restore 1591
