// Part of the Revit stand-in (RevitAPIUI.dll): members 002 (Gravity.API.RoutingPreference.Tools) calls.
namespace Autodesk.Revit.UI
{
    public partial class UIDocument
    {
        /// <summary>Redrawing is Revit's work: nothing to do here.</summary>
        public void RefreshActiveView() { }
    }
}
