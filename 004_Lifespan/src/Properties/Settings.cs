using System.Configuration;

namespace Lifespan.Properties
{
    /// <summary>
    /// Application settings; a value in Lifespan.exe.config overrides the default. The service
    /// addresses point at this machine, where the stand-ins listen.
    /// </summary>
    internal sealed partial class Settings : ApplicationSettingsBase
    {
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("http://localhost:8093/ProjectManagement")]
        public string Lifespan_ProjectManagement_Service
        {
            get { return (string)this["Lifespan_ProjectManagement_Service"]; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("http://localhost:8094/RdSAPDataTransfer/")]
        public string Lifespan_RdSAPDataTransfer_Service
        {
            get { return (string)this["Lifespan_RdSAPDataTransfer_Service"]; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("http://localhost:8096/ProductDatabase")]
        public string Lifespan_SAPWebSite_ProductDatabase
        {
            get { return (string)this["Lifespan_SAPWebSite_ProductDatabase"]; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("http://localhost:8096/members/")]
        public string Lifespan_LodgedReports_Service
        {
            get { return (string)this["Lifespan_LodgedReports_Service"]; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("http://localhost:8095/Support")]
        public string SupportUrl
        {
            get { return (string)this["SupportUrl"]; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("True")]
        public bool DisableAutoProxyDetect
        {
            get { return (bool)this["DisableAutoProxyDetect"]; }
        }

        [ApplicationScopedSetting]
        [DefaultSettingValue("False")]
        public bool UseNetworkCredsInProxy
        {
            get { return (bool)this["UseNetworkCredsInProxy"]; }
        }
    }
}
