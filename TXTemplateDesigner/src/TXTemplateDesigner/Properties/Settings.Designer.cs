//------------------------------------------------------------------------------
// The user settings of Properties/Settings.settings, kept between runs.
//------------------------------------------------------------------------------

namespace TXTemplateDesigner.Properties
{
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        /// <summary>
        /// Mono's settings provider writes only the settings that were assigned, so the lists that
        /// are changed in place are assigned again before they are written.
        /// </summary>
        public override void Save()
        {
            this["RecentDbConnections"] = this["RecentDbConnections"];
            this["RecentFiles"] = this["RecentFiles"];
            base.Save();
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("50, 50")]
        public System.Drawing.Point MainFormLocation
        {
            get { return ((System.Drawing.Point)(this["MainFormLocation"])); }
            set { this["MainFormLocation"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("1024, 740")]
        public System.Drawing.Size MainFormSize
        {
            get { return ((System.Drawing.Size)(this["MainFormSize"])); }
            set { this["MainFormSize"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("Normal")]
        public System.Windows.Forms.FormWindowState MainFormWindowState
        {
            get { return ((System.Windows.Forms.FormWindowState)(this["MainFormWindowState"])); }
            set { this["MainFormWindowState"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("True")]
        public bool ShowMiniEditor
        {
            get { return ((bool)(this["ShowMiniEditor"])); }
            set { this["ShowMiniEditor"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" />")]
        public System.Collections.Specialized.StringCollection RecentDbConnections
        {
            get { return ((System.Collections.Specialized.StringCollection)(this["RecentDbConnections"])); }
            set { this["RecentDbConnections"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("<?xml version=\"1.0\" encoding=\"utf-16\"?>\r\n<ArrayOfString xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\" />")]
        public System.Collections.Specialized.StringCollection RecentFiles
        {
            get { return ((System.Collections.Specialized.StringCollection)(this["RecentFiles"])); }
            set { this["RecentFiles"] = value; }
        }
    }
}
