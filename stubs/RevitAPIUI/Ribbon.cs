// Stand-in for Revit's API (RevitAPIUI.dll, Autodesk.Revit.UI): ribbon tabs, panels and buttons, held as the add-in builds them.
using System;
using System.Collections.Generic;
using System.Windows.Media;

namespace Autodesk.Revit.UI
{
    public abstract partial class RibbonItemData
    {
        protected RibbonItemData(string name) { Name = name; }
        public string Name { get; }
        public string Text { get; set; }
        public string ToolTip { get; set; }
    }

    public abstract partial class ButtonData : RibbonItemData
    {
        protected ButtonData(string name, string text) : base(name) { Text = text; }
        public ImageSource LargeImage { get; set; }
        public ImageSource Image { get; set; }
    }

    public partial class PushButtonData : ButtonData
    {
        public PushButtonData(string name, string text, string assemblyName, string className) : base(name, text)
        { AssemblyName = assemblyName; ClassName = className; }
        public string AssemblyName { get; set; }
        public string ClassName { get; set; }
        public string AvailabilityClassName { get; set; }
    }

    public partial class PulldownButtonData : ButtonData
    {
        public PulldownButtonData(string name, string text) : base(name, text) { }
    }

    public abstract partial class RibbonItem
    {
        public string Name { get; internal set; }
        public string ItemText { get; set; }
        public string ToolTip { get; set; }
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
    }

    public abstract partial class RibbonButton : RibbonItem
    {
        public ImageSource LargeImage { get; set; }
        public ImageSource Image { get; set; }
    }

    public partial class PushButton : RibbonButton
    {
        public string AssemblyName { get; set; }
        public string ClassName { get; set; }
        public string AvailabilityClassName { get; set; }
    }

    public partial class PulldownButton : RibbonButton
    {
        private readonly List<RibbonItem> _items = new List<RibbonItem>();
        public PushButton AddPushButton(PushButtonData buttonData)
        {
            var b = (PushButton)RibbonPanel.Make(buttonData);
            _items.Add(b);
            return b;
        }
        public void AddSeparator() { }
        public IList<RibbonItem> GetItems() => _items.ToArray();
    }

    public partial class RibbonPanel
    {
        private readonly List<RibbonItem> _items = new List<RibbonItem>();
        internal RibbonPanel(string name) { Name = name; }
        public string Name { get; }
        public RibbonItem AddItem(RibbonItemData itemData) { var i = Make(itemData); _items.Add(i); return i; }
        public void AddSeparator() { }
        public IList<RibbonItem> GetItems() => _items.ToArray();

        internal static RibbonItem Make(RibbonItemData d)
        {
            RibbonItem item;
            if (d is PushButtonData p)
                item = new PushButton { AssemblyName = p.AssemblyName, ClassName = p.ClassName, AvailabilityClassName = p.AvailabilityClassName, LargeImage = p.LargeImage, Image = p.Image };
            else if (d is PulldownButtonData u)
                item = new PulldownButton { LargeImage = u.LargeImage, Image = u.Image };
            else throw new Exceptions.ArgumentException("Unsupported ribbon item data.");
            item.Name = d.Name; item.ItemText = d.Text; item.ToolTip = d.ToolTip;
            return item;
        }
    }

    public partial class UIControlledApplication
    {
        private readonly Dictionary<string, List<RibbonPanel>> _tabs = new Dictionary<string, List<RibbonPanel>>();
        public void CreateRibbonTab(string tabName)
        {
            if (_tabs.ContainsKey(tabName)) throw new Exceptions.ArgumentException("The tab " + tabName + " already exists.");
            _tabs[tabName] = new List<RibbonPanel>();
        }
        public RibbonPanel CreateRibbonPanel(string tabName, string panelName)
        {
            if (!_tabs.TryGetValue(tabName, out var panels)) throw new Exceptions.ArgumentException("The tab " + tabName + " does not exist.");
            var p = new RibbonPanel(panelName);
            panels.Add(p);
            return p;
        }
    }
}
