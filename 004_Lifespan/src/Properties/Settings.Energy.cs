namespace Lifespan.Properties
{
    internal sealed partial class Settings
    {
        /// <summary>Base address of the RdSAP 9.91 editing session service (ends with '/').</summary>
        [global::System.Configuration.ApplicationScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("http://localhost:8096/RdSAPDataTransfer/")]
        public string Lifespan_RdSAPDataTransfer_Service => (string)this["Lifespan_RdSAPDataTransfer_Service"];
    }
}
