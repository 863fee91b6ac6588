// Part of the Revit stand-in (RevitAPIUI.dll): members 035 (Gravity.API.FamilyBrowser) calls: the
// dockable pane provider, the external event and the drop handler.
using System;
using System.Windows;

namespace Autodesk.Revit.UI
{
    public enum DockPosition { Top = 56, Left = 59, Right = 60, Bottom = 57, Floating = 58, Tabbed = 64 }

    public partial class DockablePaneState
    {
        public DockPosition DockPosition { get; set; } = DockPosition.Tabbed;
        public Rect FloatingRectangle { get; set; }
    }

    public partial class DockablePaneProviderData
    {
        public FrameworkElement FrameworkElement { get; set; }
        public DockablePaneState InitialState { get; set; }
        public bool VisibleByDefault { get; set; } = true;
    }

    public interface IDockablePaneProvider
    {
        void SetupDockablePane(DockablePaneProviderData data);
    }

    public interface IExternalEventHandler
    {
        void Execute(UIApplication app);
        string GetName();
    }

    public enum ExternalEventRequest { Accepted = 0, Pending = 1, Denied = 2, TimedOut = 3 }

    /// <summary>
    /// Revit runs a raised event's handler at its next idle moment; the stand-in keeps it pending
    /// (IsPending) until the host runs it.
    /// </summary>
    public partial class ExternalEvent : IDisposable
    {
        private readonly IExternalEventHandler _handler;
        private ExternalEvent(IExternalEventHandler handler) { _handler = handler; }
        public static ExternalEvent Create(IExternalEventHandler handler)
        {
            if (handler == null) throw new Exceptions.ArgumentNullException("handler");
            return new ExternalEvent(handler);
        }
        public bool IsPending { get; private set; }
        public ExternalEventRequest Raise()
        {
            if (IsPending) return ExternalEventRequest.Pending;
            IsPending = true;
            return ExternalEventRequest.Accepted;
        }
        public void Dispose() { }
    }

    public interface IDropHandler
    {
        void Execute(UIDocument document, object data);
    }
}

namespace Autodesk.Revit.UI
{
    public partial class UIDocument
    {
        /// <summary>The type whose placement was last requested or prompted (the user places it in Revit).</summary>
        public DB.ElementType PlacementType { get; private set; }
        public void PostRequestForElementTypePlacement(DB.ElementType elementType)
        {
            if (elementType == null) throw new Exceptions.ArgumentNullException("elementType");
            PlacementType = elementType;
        }
        public void PromptForFamilyInstancePlacement(DB.FamilySymbol familySymbol)
        {
            if (familySymbol == null) throw new Exceptions.ArgumentNullException("familySymbol");
            PlacementType = familySymbol;
        }
    }
}
