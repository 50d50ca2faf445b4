namespace GalnoRio.Properties
{
    /// <summary>
    /// Benutzereinstellungen des Hauptfensters (Aussehen des Ribbons, zuletzt benutzte Dateien)
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool QatBelowRibbon
        {
            get { return ((bool)(this["QatBelowRibbon"])); }
            set { this["QatBelowRibbon"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        public global::System.Collections.Specialized.StringCollection RecentDocuments
        {
            get { return ((global::System.Collections.Specialized.StringCollection)(this["RecentDocuments"])); }
            set { this["RecentDocuments"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("Office2007Blue")]
        public global::C1.Win.C1Ribbon.VisualStyle VisualStyle
        {
            get { return ((global::C1.Win.C1Ribbon.VisualStyle)(this["VisualStyle"])); }
            set { this["VisualStyle"] = value; }
        }
    }
}
