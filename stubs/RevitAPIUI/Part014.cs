// Part of the Revit stand-in (RevitAPIUI.dll): members 014/020 (Gravity.API.ExternalFilesUpgrader) calls.
using Autodesk.Revit.ApplicationServices;

namespace Autodesk.Revit.UI
{
    public interface IExternalApplication
    {
        Result OnStartup(UIControlledApplication application);
        Result OnShutdown(UIControlledApplication application);
    }

    public partial class UIControlledApplication
    {
        public ControlledApplication ControlledApplication { get; set; } = new ControlledApplication();
    }
}
