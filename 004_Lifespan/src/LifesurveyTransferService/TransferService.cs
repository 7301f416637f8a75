namespace Lifespan.LifesurveyTransferService {
    using System.ComponentModel;
    using System.Threading;
    using System.Web.Services;
    using System.Web.Services.Protocols;
    
    /// <summary>
    /// SOAP 1.1 client of the Lifesurvey transfer service (survey files between Lifespan and the
    /// surveyors), with the operations whose completed-event handlers are in
    /// CompletedEventHandlers.cs. The address comes from the setting
    /// Lifespan_LifesurveyTransferService_TransferService.
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [WebServiceBindingAttribute(Name="TransferServiceSoap", Namespace=TransferService.ServiceNamespace)]
    public partial class TransferService : SoapHttpClientProtocol {
        
        internal const string ServiceNamespace = "http://lifesurvey.example/TransferService/";
        
        private SendOrPostCallback AuthenticateCompanyUserOperationCompleted;
        private SendOrPostCallback AuthenticateDeaUserOperationCompleted;
        private SendOrPostCallback DownloadChunkOperationCompleted;
        private SendOrPostCallback DownloadCompleteOperationCompleted;
        private SendOrPostCallback GetFileSizeOperationCompleted;
        private SendOrPostCallback GetMaxRequestLengthOperationCompleted;
        private SendOrPostCallback HelloWorldOperationCompleted;
        private SendOrPostCallback LifespanDownloadRequestOperationCompleted;
        private SendOrPostCallback LifespanRequestAllOutstandingUploadsOperationCompleted;
        private SendOrPostCallback LifespanRequestAllUsersOperationCompleted;
        private SendOrPostCallback LifespanRequestCompanyOutstandingUploadsOperationCompleted;
        private SendOrPostCallback LifespanRequestCompanyUsersOperationCompleted;
        private SendOrPostCallback LifespanUploadRequestOperationCompleted;
        private SendOrPostCallback SurveyorDownloadRequestOperationCompleted;
        private SendOrPostCallback SurveyorRequestAllOutstandingUploadsOperationCompleted;
        
        public TransferService() {
            this.Url = global::Lifespan.Properties.Settings.Default.Lifespan_LifesurveyTransferService_TransferService;
        }
        
        public event AuthenticateCompanyUserCompletedEventHandler AuthenticateCompanyUserCompleted;
        public event AuthenticateDeaUserCompletedEventHandler AuthenticateDeaUserCompleted;
        public event DownloadChunkCompletedEventHandler DownloadChunkCompleted;
        public event DownloadCompleteCompletedEventHandler DownloadCompleteCompleted;
        public event GetFileSizeCompletedEventHandler GetFileSizeCompleted;
        public event GetMaxRequestLengthCompletedEventHandler GetMaxRequestLengthCompleted;
        public event HelloWorldCompletedEventHandler HelloWorldCompleted;
        public event LifespanDownloadRequestCompletedEventHandler LifespanDownloadRequestCompleted;
        public event LifespanRequestAllOutstandingUploadsCompletedEventHandler LifespanRequestAllOutstandingUploadsCompleted;
        public event LifespanRequestAllUsersCompletedEventHandler LifespanRequestAllUsersCompleted;
        public event LifespanRequestCompanyOutstandingUploadsCompletedEventHandler LifespanRequestCompanyOutstandingUploadsCompleted;
        public event LifespanRequestCompanyUsersCompletedEventHandler LifespanRequestCompanyUsersCompleted;
        public event LifespanUploadRequestCompletedEventHandler LifespanUploadRequestCompleted;
        public event SurveyorDownloadRequestCompletedEventHandler SurveyorDownloadRequestCompleted;
        public event SurveyorRequestAllOutstandingUploadsCompletedEventHandler SurveyorRequestAllOutstandingUploadsCompleted;
        
        /// <summary>True when the user name and password are those of a company (Lifespan) user.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "AuthenticateCompanyUser", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public bool AuthenticateCompanyUser(string username, string password) {
            object[] results = this.Invoke("AuthenticateCompanyUser", new object[] {
                        username,
                        password});
            return ((bool)(results[0]));
        }
        
        public void AuthenticateCompanyUserAsync(string username, string password, object userState = null) {
            if ((this.AuthenticateCompanyUserOperationCompleted == null)) {
                this.AuthenticateCompanyUserOperationCompleted = new SendOrPostCallback(this.OnAuthenticateCompanyUserOperationCompleted);
            }
            this.InvokeAsync("AuthenticateCompanyUser", new object[] {
                        username,
                        password}, this.AuthenticateCompanyUserOperationCompleted, userState);
        }
        
        private void OnAuthenticateCompanyUserOperationCompleted(object arg) {
            if ((this.AuthenticateCompanyUserCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.AuthenticateCompanyUserCompleted(this, new AuthenticateCompanyUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>True when the user name and password are those of a surveyor (DEA) user.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "AuthenticateDeaUser", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public bool AuthenticateDeaUser(string username, string password) {
            object[] results = this.Invoke("AuthenticateDeaUser", new object[] {
                        username,
                        password});
            return ((bool)(results[0]));
        }
        
        public void AuthenticateDeaUserAsync(string username, string password, object userState = null) {
            if ((this.AuthenticateDeaUserOperationCompleted == null)) {
                this.AuthenticateDeaUserOperationCompleted = new SendOrPostCallback(this.OnAuthenticateDeaUserOperationCompleted);
            }
            this.InvokeAsync("AuthenticateDeaUser", new object[] {
                        username,
                        password}, this.AuthenticateDeaUserOperationCompleted, userState);
        }
        
        private void OnAuthenticateDeaUserOperationCompleted(object arg) {
            if ((this.AuthenticateDeaUserCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.AuthenticateDeaUserCompleted(this, new AuthenticateDeaUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Up to bufferSize bytes of the file from offset; an empty array past its end.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "DownloadChunk", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public byte[] DownloadChunk(string transferId, long offset, int bufferSize) {
            object[] results = this.Invoke("DownloadChunk", new object[] {
                        transferId,
                        offset,
                        bufferSize});
            return ((byte[])(results[0]));
        }
        
        public void DownloadChunkAsync(string transferId, long offset, int bufferSize, object userState = null) {
            if ((this.DownloadChunkOperationCompleted == null)) {
                this.DownloadChunkOperationCompleted = new SendOrPostCallback(this.OnDownloadChunkOperationCompleted);
            }
            this.InvokeAsync("DownloadChunk", new object[] {
                        transferId,
                        offset,
                        bufferSize}, this.DownloadChunkOperationCompleted, userState);
        }
        
        private void OnDownloadChunkOperationCompleted(object arg) {
            if ((this.DownloadChunkCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.DownloadChunkCompleted(this, new DownloadChunkCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Marks the file collected: it is no longer outstanding.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "DownloadComplete", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void DownloadComplete(string transferId) {
            this.Invoke("DownloadComplete", new object[] {
                        transferId});
        }
        
        public void DownloadCompleteAsync(string transferId, object userState = null) {
            if ((this.DownloadCompleteOperationCompleted == null)) {
                this.DownloadCompleteOperationCompleted = new SendOrPostCallback(this.OnDownloadCompleteOperationCompleted);
            }
            this.InvokeAsync("DownloadComplete", new object[] {
                        transferId}, this.DownloadCompleteOperationCompleted, userState);
        }
        
        private void OnDownloadCompleteOperationCompleted(object arg) {
            if ((this.DownloadCompleteCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.DownloadCompleteCompleted(this, new AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Size in bytes of the file of a download request.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "GetFileSize", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public long GetFileSize(string transferId) {
            object[] results = this.Invoke("GetFileSize", new object[] {
                        transferId});
            return ((long)(results[0]));
        }
        
        public void GetFileSizeAsync(string transferId, object userState = null) {
            if ((this.GetFileSizeOperationCompleted == null)) {
                this.GetFileSizeOperationCompleted = new SendOrPostCallback(this.OnGetFileSizeOperationCompleted);
            }
            this.InvokeAsync("GetFileSize", new object[] {
                        transferId}, this.GetFileSizeOperationCompleted, userState);
        }
        
        private void OnGetFileSizeOperationCompleted(object arg) {
            if ((this.GetFileSizeCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.GetFileSizeCompleted(this, new GetFileSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Largest request in bytes the service accepts, which bounds an upload chunk.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "GetMaxRequestLength", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public int GetMaxRequestLength() {
            object[] results = this.Invoke("GetMaxRequestLength", new object[0]);
            return ((int)(results[0]));
        }
        
        public void GetMaxRequestLengthAsync(object userState = null) {
            if ((this.GetMaxRequestLengthOperationCompleted == null)) {
                this.GetMaxRequestLengthOperationCompleted = new SendOrPostCallback(this.OnGetMaxRequestLengthOperationCompleted);
            }
            this.InvokeAsync("GetMaxRequestLength", new object[0], this.GetMaxRequestLengthOperationCompleted, userState);
        }
        
        private void OnGetMaxRequestLengthOperationCompleted(object arg) {
            if ((this.GetMaxRequestLengthCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.GetMaxRequestLengthCompleted(this, new GetMaxRequestLengthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapDocumentMethodAttribute(ServiceNamespace + "HelloWorld", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string HelloWorld() {
            object[] results = this.Invoke("HelloWorld", new object[0]);
            return ((string)(results[0]));
        }
        
        public void HelloWorldAsync(object userState = null) {
            if ((this.HelloWorldOperationCompleted == null)) {
                this.HelloWorldOperationCompleted = new SendOrPostCallback(this.OnHelloWorldOperationCompleted);
            }
            this.InvokeAsync("HelloWorld", new object[0], this.HelloWorldOperationCompleted, userState);
        }
        
        private void OnHelloWorldOperationCompleted(object arg) {
            if ((this.HelloWorldCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.HelloWorldCompleted(this, new HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Opens the download of a file waiting for the company; returns the transfer id.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "LifespanDownloadRequest", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string LifespanDownloadRequest(string username, string password, string fileName) {
            object[] results = this.Invoke("LifespanDownloadRequest", new object[] {
                        username,
                        password,
                        fileName});
            return ((string)(results[0]));
        }
        
        public void LifespanDownloadRequestAsync(string username, string password, string fileName, object userState = null) {
            if ((this.LifespanDownloadRequestOperationCompleted == null)) {
                this.LifespanDownloadRequestOperationCompleted = new SendOrPostCallback(this.OnLifespanDownloadRequestOperationCompleted);
            }
            this.InvokeAsync("LifespanDownloadRequest", new object[] {
                        username,
                        password,
                        fileName}, this.LifespanDownloadRequestOperationCompleted, userState);
        }
        
        private void OnLifespanDownloadRequestOperationCompleted(object arg) {
            if ((this.LifespanDownloadRequestCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.LifespanDownloadRequestCompleted(this, new LifespanDownloadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Names of the files waiting for the company to download.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "LifespanRequestAllOutstandingUploads", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string[] LifespanRequestAllOutstandingUploads(string username, string password) {
            object[] results = this.Invoke("LifespanRequestAllOutstandingUploads", new object[] {
                        username,
                        password});
            return ((string[])(results[0]));
        }
        
        public void LifespanRequestAllOutstandingUploadsAsync(string username, string password, object userState = null) {
            if ((this.LifespanRequestAllOutstandingUploadsOperationCompleted == null)) {
                this.LifespanRequestAllOutstandingUploadsOperationCompleted = new SendOrPostCallback(this.OnLifespanRequestAllOutstandingUploadsOperationCompleted);
            }
            this.InvokeAsync("LifespanRequestAllOutstandingUploads", new object[] {
                        username,
                        password}, this.LifespanRequestAllOutstandingUploadsOperationCompleted, userState);
        }
        
        private void OnLifespanRequestAllOutstandingUploadsOperationCompleted(object arg) {
            if ((this.LifespanRequestAllOutstandingUploadsCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.LifespanRequestAllOutstandingUploadsCompleted(this, new LifespanRequestAllOutstandingUploadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Every surveyor user of the service.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "LifespanRequestAllUsers", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string[] LifespanRequestAllUsers(string username, string password) {
            object[] results = this.Invoke("LifespanRequestAllUsers", new object[] {
                        username,
                        password});
            return ((string[])(results[0]));
        }
        
        public void LifespanRequestAllUsersAsync(string username, string password, object userState = null) {
            if ((this.LifespanRequestAllUsersOperationCompleted == null)) {
                this.LifespanRequestAllUsersOperationCompleted = new SendOrPostCallback(this.OnLifespanRequestAllUsersOperationCompleted);
            }
            this.InvokeAsync("LifespanRequestAllUsers", new object[] {
                        username,
                        password}, this.LifespanRequestAllUsersOperationCompleted, userState);
        }
        
        private void OnLifespanRequestAllUsersOperationCompleted(object arg) {
            if ((this.LifespanRequestAllUsersCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.LifespanRequestAllUsersCompleted(this, new LifespanRequestAllUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Files the company sent that its surveyors have not collected, as "surveyor/file".</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "LifespanRequestCompanyOutstandingUploads", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string[] LifespanRequestCompanyOutstandingUploads(string username, string password) {
            object[] results = this.Invoke("LifespanRequestCompanyOutstandingUploads", new object[] {
                        username,
                        password});
            return ((string[])(results[0]));
        }
        
        public void LifespanRequestCompanyOutstandingUploadsAsync(string username, string password, object userState = null) {
            if ((this.LifespanRequestCompanyOutstandingUploadsOperationCompleted == null)) {
                this.LifespanRequestCompanyOutstandingUploadsOperationCompleted = new SendOrPostCallback(this.OnLifespanRequestCompanyOutstandingUploadsOperationCompleted);
            }
            this.InvokeAsync("LifespanRequestCompanyOutstandingUploads", new object[] {
                        username,
                        password}, this.LifespanRequestCompanyOutstandingUploadsOperationCompleted, userState);
        }
        
        private void OnLifespanRequestCompanyOutstandingUploadsOperationCompleted(object arg) {
            if ((this.LifespanRequestCompanyOutstandingUploadsCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.LifespanRequestCompanyOutstandingUploadsCompleted(this, new LifespanRequestCompanyOutstandingUploadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>The surveyor users of the caller's company.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "LifespanRequestCompanyUsers", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string[] LifespanRequestCompanyUsers(string username, string password) {
            object[] results = this.Invoke("LifespanRequestCompanyUsers", new object[] {
                        username,
                        password});
            return ((string[])(results[0]));
        }
        
        public void LifespanRequestCompanyUsersAsync(string username, string password, object userState = null) {
            if ((this.LifespanRequestCompanyUsersOperationCompleted == null)) {
                this.LifespanRequestCompanyUsersOperationCompleted = new SendOrPostCallback(this.OnLifespanRequestCompanyUsersOperationCompleted);
            }
            this.InvokeAsync("LifespanRequestCompanyUsers", new object[] {
                        username,
                        password}, this.LifespanRequestCompanyUsersOperationCompleted, userState);
        }
        
        private void OnLifespanRequestCompanyUsersOperationCompleted(object arg) {
            if ((this.LifespanRequestCompanyUsersCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.LifespanRequestCompanyUsersCompleted(this, new LifespanRequestCompanyUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Writes one chunk of a file for a surveyor at offset (offset 0 starts the file again).</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "LifespanUploadRequest", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public bool LifespanUploadRequest(string username, string password, string surveyor, string fileName, byte[] buffer, long offset) {
            object[] results = this.Invoke("LifespanUploadRequest", new object[] {
                        username,
                        password,
                        surveyor,
                        fileName,
                        buffer,
                        offset});
            return ((bool)(results[0]));
        }
        
        public void LifespanUploadRequestAsync(string username, string password, string surveyor, string fileName, byte[] buffer, long offset, object userState = null) {
            if ((this.LifespanUploadRequestOperationCompleted == null)) {
                this.LifespanUploadRequestOperationCompleted = new SendOrPostCallback(this.OnLifespanUploadRequestOperationCompleted);
            }
            this.InvokeAsync("LifespanUploadRequest", new object[] {
                        username,
                        password,
                        surveyor,
                        fileName,
                        buffer,
                        offset}, this.LifespanUploadRequestOperationCompleted, userState);
        }
        
        private void OnLifespanUploadRequestOperationCompleted(object arg) {
            if ((this.LifespanUploadRequestCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.LifespanUploadRequestCompleted(this, new LifespanUploadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Opens the download of a file waiting for the surveyor; returns the transfer id.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "SurveyorDownloadRequest", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string SurveyorDownloadRequest(string username, string password, string fileName) {
            object[] results = this.Invoke("SurveyorDownloadRequest", new object[] {
                        username,
                        password,
                        fileName});
            return ((string)(results[0]));
        }
        
        public void SurveyorDownloadRequestAsync(string username, string password, string fileName, object userState = null) {
            if ((this.SurveyorDownloadRequestOperationCompleted == null)) {
                this.SurveyorDownloadRequestOperationCompleted = new SendOrPostCallback(this.OnSurveyorDownloadRequestOperationCompleted);
            }
            this.InvokeAsync("SurveyorDownloadRequest", new object[] {
                        username,
                        password,
                        fileName}, this.SurveyorDownloadRequestOperationCompleted, userState);
        }
        
        private void OnSurveyorDownloadRequestOperationCompleted(object arg) {
            if ((this.SurveyorDownloadRequestCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.SurveyorDownloadRequestCompleted(this, new SurveyorDownloadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>Names of the files waiting for the surveyor to download.</summary>
        [SoapDocumentMethodAttribute(ServiceNamespace + "SurveyorRequestAllOutstandingUploads", RequestNamespace=ServiceNamespace, ResponseNamespace=ServiceNamespace, Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public string[] SurveyorRequestAllOutstandingUploads(string username, string password) {
            object[] results = this.Invoke("SurveyorRequestAllOutstandingUploads", new object[] {
                        username,
                        password});
            return ((string[])(results[0]));
        }
        
        public void SurveyorRequestAllOutstandingUploadsAsync(string username, string password, object userState = null) {
            if ((this.SurveyorRequestAllOutstandingUploadsOperationCompleted == null)) {
                this.SurveyorRequestAllOutstandingUploadsOperationCompleted = new SendOrPostCallback(this.OnSurveyorRequestAllOutstandingUploadsOperationCompleted);
            }
            this.InvokeAsync("SurveyorRequestAllOutstandingUploads", new object[] {
                        username,
                        password}, this.SurveyorRequestAllOutstandingUploadsOperationCompleted, userState);
        }
        
        private void OnSurveyorRequestAllOutstandingUploadsOperationCompleted(object arg) {
            if ((this.SurveyorRequestAllOutstandingUploadsCompleted != null)) {
                InvokeCompletedEventArgs invokeArgs = ((InvokeCompletedEventArgs)(arg));
                this.SurveyorRequestAllOutstandingUploadsCompleted(this, new SurveyorRequestAllOutstandingUploadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}
