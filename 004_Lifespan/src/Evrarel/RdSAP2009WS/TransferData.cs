namespace Evrarel.RdSAP2009WS {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using Lifespan.RdSAP2009WS;
    
    /// <summary>
    /// SOAP 1.1 client of the RdSAP 2009 transfer service: the one operation SAP2009WS calls.
    /// The address comes from the setting Evrarel_RdSAP2009WS_TransferData.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [WebServiceBindingAttribute(Name="TransferDataSoap", Namespace=TransferData.ServiceNamespace)]
    public partial class TransferData : SoapHttpClientProtocol {
        
        internal const string ServiceNamespace = "http://energyservice.example/PPC/WebService/TransferData_Energy";
        
        public TransferData() {
            this.Url = global::Lifespan.Properties.Settings.Default.Evrarel_RdSAP2009WS_TransferData;
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "/RdSAP2009_PostToCompanyAccount", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public bool RdSAP2009_PostToCompanyAccount(RdSAP2009Data re, SurveysProperties sp, string username, string password) {
            object[] results = this.Invoke("RdSAP2009_PostToCompanyAccount", new object[] {
                        re,
                        sp,
                        username,
                        password});
            return ((bool)(results[0]));
        }
    }
}
