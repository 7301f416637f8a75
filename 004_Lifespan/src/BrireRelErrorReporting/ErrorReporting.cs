namespace Lifespan.BrireRelErrorReporting {
    using System.Threading;
    using System.Web.Services;
    using System.Web.Services.Protocols;
    
    /// <summary>
    /// SOAP 1.1 client of the error-reporting service: ApplicationPostJob files an error report as a
    /// support job. The address comes from the setting Lifespan_BrireRelErrorReporting_ErrorReporting.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [WebServiceBindingAttribute(Name="ErrorReportingSoap", Namespace=ErrorReporting.ServiceNamespace)]
    public partial class ErrorReporting : SoapHttpClientProtocol {
        
        internal const string ServiceNamespace = "http://errorreporting.example/";
        
        private SendOrPostCallback ApplicationPostJobOperationCompleted;
        
        public ErrorReporting() {
            this.Url = global::Lifespan.Properties.Settings.Default.Lifespan_BrireRelErrorReporting_ErrorReporting;
        }
        
        public event ApplicationPostJobCompletedEventHandler ApplicationPostJobCompleted;
        
        /// <summary>Files the report and returns its job number.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "ApplicationPostJob", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public int ApplicationPostJob(string application, string version, string contactName, string email, string summary, string details) {
            object[] results = this.Invoke("ApplicationPostJob", new object[] {
                        application,
                        version,
                        contactName,
                        email,
                        summary,
                        details});
            return ((int)(results[0]));
        }
        
        public void ApplicationPostJobAsync(string application, string version, string contactName, string email, string summary, string details, object userState = null) {
            if ((this.ApplicationPostJobOperationCompleted == null)) {
                this.ApplicationPostJobOperationCompleted = new SendOrPostCallback(this.OnApplicationPostJobOperationCompleted);
            }
            this.InvokeAsync("ApplicationPostJob", new object[] {
                        application,
                        version,
                        contactName,
                        email,
                        summary,
                        details}, this.ApplicationPostJobOperationCompleted, userState);
        }
        
        private void OnApplicationPostJobOperationCompleted(object arg) {
            if ((this.ApplicationPostJobCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.ApplicationPostJobCompleted(this, new ApplicationPostJobCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}
