namespace Lifespan.GovernmentUPRNLookup {
    using System.Threading;
    using System.Web.Services;
    using System.Web.Services.Protocols;
    
    /// <summary>
    /// SOAP 1.1 client of the UPRN (address gazetteer) lookup service, with the five operations
    /// whose completed-event handlers are in CompletedEventHandlers.cs. The address comes from the
    /// setting Lifespan_GovernmentUPRNLookup_UPRNLookupService.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [WebServiceBindingAttribute(Name="UPRNLookupServiceSoap", Namespace=UPRNLookupService.ServiceNamespace)]
    public partial class UPRNLookupService : SoapHttpClientProtocol {
        
        internal const string ServiceNamespace = "http://uprnlookup.example/";
        
        private SendOrPostCallback AdvancedsearchOperationCompleted;
        private SendOrPostCallback SimplesearchOperationCompleted;
        private SendOrPostCallback VersionOperationCompleted;
        private SendOrPostCallback getFormattedAddressFromTempIdOperationCompleted;
        private SendOrPostCallback getFormattedAddressFromUPRNOperationCompleted;
        
        public UPRNLookupService() {
            this.Url = global::Lifespan.Properties.Settings.Default.Lifespan_GovernmentUPRNLookup_UPRNLookupService;
        }
        
        public event AdvancedsearchCompletedEventHandler AdvancedsearchCompleted;
        public event SimplesearchCompletedEventHandler SimplesearchCompleted;
        public event VersionCompletedEventHandler VersionCompleted;
        public event getFormattedAddressFromTempIdCompletedEventHandler getFormattedAddressFromTempIdCompleted;
        public event getFormattedAddressFromUPRNCompletedEventHandler getFormattedAddressFromUPRNCompleted;
        
        /// <summary>Addresses matching the given parts; an empty part matches any.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "Advancedsearch", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public FormattedAddress[] Advancedsearch(string buildingNameOrNumber, string street, string town, string postcode) {
            object[] results = this.Invoke("Advancedsearch", new object[] {
                        buildingNameOrNumber,
                        street,
                        town,
                        postcode});
            return ((FormattedAddress[])(results[0]));
        }
        
        public void AdvancedsearchAsync(string buildingNameOrNumber, string street, string town, string postcode, object userState = null) {
            if ((this.AdvancedsearchOperationCompleted == null)) {
                this.AdvancedsearchOperationCompleted = new SendOrPostCallback(this.OnAdvancedsearchOperationCompleted);
            }
            this.InvokeAsync("Advancedsearch", new object[] {
                        buildingNameOrNumber,
                        street,
                        town,
                        postcode}, this.AdvancedsearchOperationCompleted, userState);
        }
        
        private void OnAdvancedsearchOperationCompleted(object arg) {
            if ((this.AdvancedsearchCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.AdvancedsearchCompleted(this, new AdvancedsearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Addresses that contain every word of the text.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "Simplesearch", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public FormattedAddress[] Simplesearch(string searchText) {
            object[] results = this.Invoke("Simplesearch", new object[] {
                        searchText});
            return ((FormattedAddress[])(results[0]));
        }
        
        public void SimplesearchAsync(string searchText, object userState = null) {
            if ((this.SimplesearchOperationCompleted == null)) {
                this.SimplesearchOperationCompleted = new SendOrPostCallback(this.OnSimplesearchOperationCompleted);
            }
            this.InvokeAsync("Simplesearch", new object[] {
                        searchText}, this.SimplesearchOperationCompleted, userState);
        }
        
        private void OnSimplesearchOperationCompleted(object arg) {
            if ((this.SimplesearchCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.SimplesearchCompleted(this, new SimplesearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "Version", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string Version() {
            object[] results = this.Invoke("Version", new object[0]);
            return ((string)(results[0]));
        }
        
        public void VersionAsync(object userState = null) {
            if ((this.VersionOperationCompleted == null)) {
                this.VersionOperationCompleted = new SendOrPostCallback(this.OnVersionOperationCompleted);
            }
            this.InvokeAsync("Version", new object[0], this.VersionOperationCompleted, userState);
        }
        
        private void OnVersionOperationCompleted(object arg) {
            if ((this.VersionCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.VersionCompleted(this, new VersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>The address held under a temporary id (one not yet given a UPRN).</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "getFormattedAddressFromTempId", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public FormattedAddress getFormattedAddressFromTempId(string tempId) {
            object[] results = this.Invoke("getFormattedAddressFromTempId", new object[] {
                        tempId});
            return ((FormattedAddress)(results[0]));
        }
        
        public void getFormattedAddressFromTempIdAsync(string tempId, object userState = null) {
            if ((this.getFormattedAddressFromTempIdOperationCompleted == null)) {
                this.getFormattedAddressFromTempIdOperationCompleted = new SendOrPostCallback(this.OngetFormattedAddressFromTempIdOperationCompleted);
            }
            this.InvokeAsync("getFormattedAddressFromTempId", new object[] {
                        tempId}, this.getFormattedAddressFromTempIdOperationCompleted, userState);
        }
        
        private void OngetFormattedAddressFromTempIdOperationCompleted(object arg) {
            if ((this.getFormattedAddressFromTempIdCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.getFormattedAddressFromTempIdCompleted(this, new getFormattedAddressFromTempIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "getFormattedAddressFromUPRN", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public FormattedAddress getFormattedAddressFromUPRN(string uprn) {
            object[] results = this.Invoke("getFormattedAddressFromUPRN", new object[] {
                        uprn});
            return ((FormattedAddress)(results[0]));
        }
        
        public void getFormattedAddressFromUPRNAsync(string uprn, object userState = null) {
            if ((this.getFormattedAddressFromUPRNOperationCompleted == null)) {
                this.getFormattedAddressFromUPRNOperationCompleted = new SendOrPostCallback(this.OngetFormattedAddressFromUPRNOperationCompleted);
            }
            this.InvokeAsync("getFormattedAddressFromUPRN", new object[] {
                        uprn}, this.getFormattedAddressFromUPRNOperationCompleted, userState);
        }
        
        private void OngetFormattedAddressFromUPRNOperationCompleted(object arg) {
            if ((this.getFormattedAddressFromUPRNCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.getFormattedAddressFromUPRNCompleted(this, new getFormattedAddressFromUPRNCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}
