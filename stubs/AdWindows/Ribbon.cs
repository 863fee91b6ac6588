// Stand-in for Autodesk's AdWindows.dll (Autodesk.Windows): the ribbon objects behind Revit's API
// ribbon and the rich tooltip. Plain: each holds what is set on it.
using System;
using System.Collections.ObjectModel;

namespace Autodesk.Windows
{
    public class RibbonToolTip
    {
        public string Title { get; set; }
        public object Content { get; set; }
        public object ExpandedContent { get; set; }
        public Uri ExpandedVideo { get; set; }
    }

    public class RibbonItem
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Text { get; set; }
        public string AutomationName { get; set; }
        public object ToolTip { get; set; }
        public bool IsEnabled { get; set; } = true;
        public bool IsVisible { get; set; } = true;
    }

    public class RibbonButton : RibbonItem { }

    public class RibbonItemCollection : ObservableCollection<RibbonItem> { }

    public class RibbonPanelSource
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Title { get; set; }
        public RibbonItemCollection Items { get; } = new RibbonItemCollection();
    }

    public class RibbonPanel
    {
        public RibbonPanelSource Source { get; set; } = new RibbonPanelSource();
    }

    public class RibbonPanelCollection : ObservableCollection<RibbonPanel> { }

    public class RibbonTab
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Title { get; set; }
        public RibbonPanelCollection Panels { get; } = new RibbonPanelCollection();
    }

    public class RibbonTabCollection : ObservableCollection<RibbonTab> { }

    public class RibbonControl
    {
        public RibbonTabCollection Tabs { get; } = new RibbonTabCollection();
    }
}
