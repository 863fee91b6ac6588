/*
 * Holds user-scoped application settings, reached through the shared Default instance; the single
 * lang setting is read and written by key through the base class indexer and is en-US until a
 * value is assigned.
 */
namespace My
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.9.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase
    {
        /// <summary>
        /// Synchronized wraps the one shared instance so that Default can be read and written from
        /// several threads.
        /// </summary>
        private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));

        public MySettings()
        {
        }

        public static MySettings Default
        {
            get
            {
                return MySettings.defaultInstance;
            }
        }

        [global::System.Configuration.DefaultSettingValueAttribute("en-US")]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.UserScopedSettingAttribute()]
        public string lang
        {
            get
            {
                return (string)(this["lang"]);
            }
            set
            {
                this["lang"] = value;
            }
        }
    }
}
