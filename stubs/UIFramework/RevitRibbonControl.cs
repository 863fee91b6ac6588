// Stand-in for Autodesk's UIFramework.dll: Revit's one ribbon control. It holds the tabs put on it;
// the Revit API stand-in does not mirror its ribbon here, so it starts empty.
namespace UIFramework
{
    public class RevitRibbonControl : Autodesk.Windows.RibbonControl
    {
        public static RevitRibbonControl RibbonControl { get; } = new RevitRibbonControl();
    }
}
