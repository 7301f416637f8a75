namespace Lifespan.GovernmentUPRNLookup {
    using System.ComponentModel;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    public partial class AdvancedsearchCompletedEventArgs : AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AdvancedsearchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public FormattedAddress[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((FormattedAddress[])(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    public partial class SimplesearchCompletedEventArgs : AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal SimplesearchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public FormattedAddress[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((FormattedAddress[])(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    public partial class VersionCompletedEventArgs : AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal VersionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    public partial class getFormattedAddressFromTempIdCompletedEventArgs : AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getFormattedAddressFromTempIdCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public FormattedAddress Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((FormattedAddress)(this.results[0]));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    public partial class getFormattedAddressFromUPRNCompletedEventArgs : AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal getFormattedAddressFromUPRNCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public FormattedAddress Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((FormattedAddress)(this.results[0]));
            }
        }
    }
}
