namespace Lifespan.RdSAP2005WS {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    
    /// <summary>
    /// SOAP 1.1 client of the RdSAP 2005 transfer service: the four operations SAP2005WS calls.
    /// The address comes from the setting Lifespan_RdSAP2005WS_TransferData.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [WebServiceBindingAttribute(Name="TransferDataSoap", Namespace=TransferData.ServiceNamespace)]
    public partial class TransferData : SoapHttpClientProtocol {
        
        internal const string ServiceNamespace = "http://sap-transfer.example/PPC/WebService/TransferData_Energy";
        
        public TransferData() {
            this.Url = global::Lifespan.Properties.Settings.Default.Lifespan_RdSAP2005WS_TransferData;
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "/RdSAP2005_Improvement", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public SAP2005Improvements RdSAP2005_Improvement(SAP2005DataReduced re) {
            object[] results = this.Invoke("RdSAP2005_Improvement", new object[] {
                        re});
            return ((SAP2005Improvements)(results[0]));
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "/RdSAP2005_Improvement_Recalculate", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public SAP2005Improvements RdSAP2005_Improvement_Recalculate(SAP2005DataReduced re, SAP2005Improvements im) {
            object[] results = this.Invoke("RdSAP2005_Improvement_Recalculate", new object[] {
                        re,
                        im});
            return ((SAP2005Improvements)(results[0]));
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "/RdSAP2005_Improvement_EPCReport", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string RdSAP2005_Improvement_EPCReport(SAP2005DataReduced re, SAP2005SurveyDetails sd, SAP2005Improvements im) {
            object[] results = this.Invoke("RdSAP2005_Improvement_EPCReport", new object[] {
                        re,
                        sd,
                        im});
            return ((string)(results[0]));
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "/RdSAP2005_PostToCompanyAccount", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public bool RdSAP2005_PostToCompanyAccount(SAP2005DataReduced re, SurveysProperties sp, string username, string password) {
            object[] results = this.Invoke("RdSAP2005_PostToCompanyAccount", new object[] {
                        re,
                        sp,
                        username,
                        password});
            return ((bool)(results[0]));
        }
    }
}
