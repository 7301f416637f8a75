namespace Evrarel.RdSAP2009WS {
    
    /// <summary>
    /// The property record sent with RdSAP2009_PostToCompanyAccount (filled by
    /// SAP2009WS.SurveysProperties_ConvertTo_SurveysPropertiesWS).
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.450")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://energyservice.example/PPC/WebService/TransferData_Energy")]
    public class SurveysProperties {
        public string Address1;
        public string Address2;
        public string Address3;
        public string Town;
        public string Postcode;
        public string UPRN;
        public string HAUPRN;
        public long PropertyCode;
        public System.DateTime SurveyDate;
        public string Comments;
        public int JobID;
        public int UserID;
    }
}
