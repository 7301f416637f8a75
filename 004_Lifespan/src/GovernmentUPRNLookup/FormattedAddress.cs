namespace Lifespan.GovernmentUPRNLookup {
    
    /// <summary>
    /// One gazetteer address as the lookup service returns it (read by FormAddress_LookupSelect).
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.450")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://uprnlookup.example/")]
    public class FormattedAddress {
        public string UPRN;
        public string addressLine1;
        public string addressLine2;
        public string addressLine3;
        public string postCode;
    }
}
