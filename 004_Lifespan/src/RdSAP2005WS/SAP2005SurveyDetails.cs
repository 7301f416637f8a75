namespace Lifespan.RdSAP2005WS {
    
    /// <summary>
    /// The address printed on the energy certificate (RdSAP2005_Improvement_EPCReport).
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.450")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://sap-transfer.example/PPC/WebService/TransferData_Energy")]
    public class SAP2005SurveyDetails {
        public string address1;
        public string address2;
        public string town;
        public string postcode;
        public string uprn;
    }
}
