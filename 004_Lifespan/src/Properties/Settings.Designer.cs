namespace Lifespan.Properties
{
    // Temporary: the settings class is written on another branch; this file gives way to it at merge.
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        public static Settings Default { get; } = (Settings)Synchronized(new Settings());
    }
}
