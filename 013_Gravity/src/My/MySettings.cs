/*
 * Supplies one shared settings object based on ApplicationSettingsBase, created once by the static
 * constructor and read through Default.
 */
using System.CodeDom.Compiler;
using System.Configuration;
using System.ComponentModel;

namespace My
{
  [EditorBrowsable(EditorBrowsableState.Advanced), GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.12.0.0")]
  internal sealed class MySettings : ApplicationSettingsBase
  {
    private static MySettings defaultInstance;

    static MySettings()
    {
      // Synchronized wraps the instance so threads sharing Default can read and write settings
      // values concurrently.
      MySettings.defaultInstance = (MySettings) SettingsBase.Synchronized((SettingsBase) new MySettings());
    }

    public static MySettings Default
    {
      get
      {
        return MySettings.defaultInstance;
      }
    }
  }
}
