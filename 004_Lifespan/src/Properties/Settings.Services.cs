namespace Lifespan.Properties
{
    /// <summary>
    /// Addresses of the SOAP services; a value in Lifespan.exe.config overrides the default. The
    /// defaults point at this machine, where stubs/Services listens (port 8096).
    /// </summary>
    internal sealed partial class Settings
    {
        [global::System.Configuration.ApplicationScopedSetting()]
        [global::System.Configuration.SpecialSetting(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValue("http://localhost:8096/GovernmentUPRNLookup")]
        public string Lifespan_GovernmentUPRNLookup_UPRNLookupService => (string)this["Lifespan_GovernmentUPRNLookup_UPRNLookupService"];

        [global::System.Configuration.ApplicationScopedSetting()]
        [global::System.Configuration.SpecialSetting(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValue("http://localhost:8096/LifesurveyTransferService")]
        public string Lifespan_LifesurveyTransferService_TransferService => (string)this["Lifespan_LifesurveyTransferService_TransferService"];

        [global::System.Configuration.ApplicationScopedSetting()]
        [global::System.Configuration.SpecialSetting(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValue("http://localhost:8096/ErrorReporting")]
        public string Lifespan_BrireRelErrorReporting_ErrorReporting => (string)this["Lifespan_BrireRelErrorReporting_ErrorReporting"];

        [global::System.Configuration.ApplicationScopedSetting()]
        [global::System.Configuration.SpecialSetting(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValue("http://localhost:8096/RdSAP2005")]
        public string Lifespan_RdSAP2005WS_TransferData => (string)this["Lifespan_RdSAP2005WS_TransferData"];

        [global::System.Configuration.ApplicationScopedSetting()]
        [global::System.Configuration.SpecialSetting(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValue("http://localhost:8096/RdSAP2009")]
        public string Evrarel_RdSAP2009WS_TransferData => (string)this["Evrarel_RdSAP2009WS_TransferData"];
    }
}
