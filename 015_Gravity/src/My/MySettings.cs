/*
 * Settings class from the Visual Studio settings designer, deriving from ApplicationSettingsBase
 * and exposing one shared instance.
 */
namespace My {
    [
        global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.12.0.0"),
        global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)
    ]
    internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase {
        /// <summary>
        /// Built once at type initialization and wrapped by SettingsBase.Synchronized, so property
        /// access is synchronized across threads.
        /// </summary>
        private static MySettings defaultInstance =
            ((MySettings)(global::System.Configuration.SettingsBase.Synchronized(new MySettings())));

        public static MySettings Default {
            get {
                return defaultInstance;
            }
        }
    }
}
