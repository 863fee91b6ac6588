// Part of the Revit stand-in (RevitAPIUI.dll): what an add-in's start (034 GravityApplication.OnStartup,
// UIPanelMenus) meets on the UI side — the rest of the ribbon (panel title, stacked items, contextual
// help, panel lookup), the UI events, dockable pane registration — and what the host example
// (stubs/RevitHost) reads back. Plain: events hold their handlers, registrations are recorded.
using System;
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB;
using Autodesk.Revit.UI.Events;

namespace Autodesk.Revit.UI
{
    public enum ContextualHelpType { None = 0, ContextId = 1, Url = 2, ChmFile = 3 }

    public partial class ContextualHelp
    {
        public ContextualHelp(ContextualHelpType helpType, string helpPath) { HelpType = helpType; HelpPath = helpPath; }
        public ContextualHelpType HelpType { get; set; }
        public string HelpPath { get; set; }
    }

    public abstract partial class RibbonItemData
    {
        private ContextualHelp _help;
        public void SetContextualHelp(ContextualHelp contextualHelp) { _help = contextualHelp; }
        /// <summary>Stand-in only: the help set on the data.</summary>
        public ContextualHelp GetContextualHelp() => _help;
    }

    public abstract partial class RibbonItem
    {
        private ContextualHelp _help;
        public void SetContextualHelp(ContextualHelp contextualHelp) { _help = contextualHelp; }
        public ContextualHelp GetContextualHelp() => _help;

        /// <summary>
        /// Revit's internal link to the Autodesk.Windows item drawn for this item (add-ins reach it by
        /// reflection). The stand-in draws no ribbon, so there is none.
        /// </summary>
        internal object getRibbonItem() => null;
    }

    public abstract partial class RibbonButton
    {
        /// <summary>As <see cref="RibbonItem.getRibbonItem"/>, for a button.</summary>
        internal object getRibbonButton() => null;
    }

    public partial class RibbonPanel
    {
        public string Title { get; set; }
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;

        public IList<RibbonItem> AddStackedItems(RibbonItemData item1, RibbonItemData item2) => Stack(item1, item2);
        public IList<RibbonItem> AddStackedItems(RibbonItemData item1, RibbonItemData item2, RibbonItemData item3) => Stack(item1, item2, item3);
        private IList<RibbonItem> Stack(params RibbonItemData[] data)
        {
            if (data.Any(d => d == null)) throw new Exceptions.ArgumentNullException("item");
            var made = data.Select(Make).ToList();
            _items.AddRange(made);
            return made;
        }
    }

    public partial class UIControlledApplication
    {
        public List<RibbonPanel> GetRibbonPanels(string tabName)
        {
            if (!_tabs.TryGetValue(tabName, out var panels)) throw new Exceptions.ArgumentException("The tab " + tabName + " does not exist.");
            return new List<RibbonPanel>(panels);
        }

        /// <summary>Stand-in only: the tabs created, in order, for the host example to list.</summary>
        public IList<string> GetRibbonTabNames() => _tabs.Keys.ToList();

        public event EventHandler<DialogBoxShowingEventArgs> DialogBoxShowing;
        public event EventHandler<IdlingEventArgs> Idling;
        public event EventHandler<ViewActivatedEventArgs> ViewActivated;

        public void RegisterDockablePane(DockablePaneId id, string title, IDockablePaneProvider provider) => DockablePane.Register(id, title, provider);
        public DockablePane GetDockablePane(DockablePaneId id) => new DockablePane(id);
    }

    public partial class UIApplication
    {
        public event EventHandler<IdlingEventArgs> Idling;
        public event EventHandler<ViewActivatedEventArgs> ViewActivated;

        public void RegisterDockablePane(DockablePaneId id, string title, IDockablePaneProvider provider) => DockablePane.Register(id, title, provider);
        public DockablePane GetDockablePane(DockablePaneId id) => new DockablePane(id);
    }

    public partial class DockablePaneId : IEquatable<DockablePaneId>
    {
        public DockablePaneId(Guid value) { Guid = value; }
        public Guid Guid { get; }
        public bool Equals(DockablePaneId other) => !(other is null) && other.Guid == Guid;
        public override bool Equals(object obj) => Equals(obj as DockablePaneId);
        public override int GetHashCode() => Guid.GetHashCode();
    }

    /// <summary>
    /// A pane registered in the session. Revit creates a registered pane with its UI; the stand-in
    /// counts a registered pane as created, shown as Revit shows a new pane by default. The provider
    /// is held, not called (its page is WPF).
    /// </summary>
    public partial class DockablePane
    {
        private sealed class Registration { public string Title; public IDockablePaneProvider Provider; public bool Shown = true; }
        private static readonly Dictionary<DockablePaneId, Registration> _panes = new Dictionary<DockablePaneId, Registration>();
        private readonly Registration _pane;

        internal static void Register(DockablePaneId id, string title, IDockablePaneProvider provider)
        {
            if (id == null) throw new Exceptions.ArgumentNullException("id");
            if (provider == null) throw new Exceptions.ArgumentNullException("provider");
            if (_panes.ContainsKey(id)) throw new Exceptions.ArgumentException("A dockable pane with identifier " + id.Guid + " has already been registered.");
            _panes[id] = new Registration { Title = title, Provider = provider };
        }

        public DockablePane(DockablePaneId id)
        {
            if (id == null) throw new Exceptions.ArgumentNullException("id");
            if (!_panes.TryGetValue(id, out _pane)) throw new Exceptions.ArgumentException("No dockable pane has been registered with identifier " + id.Guid + ".");
            Id = id;
        }

        public static bool PaneExists(DockablePaneId id) => _panes.ContainsKey(id);
        public static bool PaneIsRegistered(DockablePaneId id) => _panes.ContainsKey(id);
        /// <summary>Stand-in only: the titles of the panes registered, for the host example to list.</summary>
        public static IList<string> GetRegisteredTitles() => _panes.Values.Select(p => p.Title).ToList();

        public DockablePaneId Id { get; }
        public string GetTitle() => _pane.Title;
        public bool IsShown() => _pane.Shown;
        public void Show() { _pane.Shown = true; }
        public void Hide() { _pane.Shown = false; }
    }
}

namespace Autodesk.Revit.UI.Events
{
    public partial class DialogBoxShowingEventArgs : EventArgs
    {
        public DialogBoxShowingEventArgs(string dialogId) { DialogId = dialogId; }
        public string DialogId { get; }
        /// <summary>Stand-in only: the result an override set; 0 when none.</summary>
        public int OverriddenResult { get; private set; }
        public bool OverrideResult(int resultCode) { OverriddenResult = resultCode; return true; }
    }

    public partial class TaskDialogShowingEventArgs : DialogBoxShowingEventArgs
    {
        public TaskDialogShowingEventArgs(string dialogId, string message) : base(dialogId) { Message = message; }
        public string Message { get; }
    }

    public partial class IdlingEventArgs : EventArgs
    {
        public void SetRaiseWithoutDelay() { }
    }

    public partial class ViewActivatedEventArgs : EventArgs
    {
        public ViewActivatedEventArgs(Document document, View currentActiveView, View previousActiveView)
        { Document = document; CurrentActiveView = currentActiveView; PreviousActiveView = previousActiveView; }
        public Document Document { get; }
        public View CurrentActiveView { get; }
        public View PreviousActiveView { get; }
        public DB.Events.RevitAPIEventStatus Status { get; set; } = DB.Events.RevitAPIEventStatus.Succeeded;
    }
}
