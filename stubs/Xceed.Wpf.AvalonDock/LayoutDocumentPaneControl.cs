// Stand-in for Xceed.Wpf.AvalonDock.Controls.LayoutDocumentPaneControl (Xceed.Wpf.AvalonDock): the tab control
// that holds Revit's document views; the suite only looks it up in Revit's window and reads its ActualHeight.
using System.Windows.Controls;

namespace Xceed.Wpf.AvalonDock.Controls
{
    public class LayoutDocumentPaneControl : TabControl
    {
    }
}
