// Part of the Revit stand-in (RevitAPIUI.dll): members 028 (Gravity.API.ModularSupportSystem) calls.
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB;

namespace Autodesk.Revit.UI
{
    public enum TaskDialogCommandLinkId { CommandLink1 = 1001, CommandLink2 = 1002, CommandLink3 = 1003, CommandLink4 = 1004 }

    public partial class TaskDialog
    {
        public string FooterText { get; set; }
        public string VerificationText { get; set; }
        /// <summary>The check box is the user's: unchecked unless set.</summary>
        public bool VerificationChecked { get; set; }
        public bool WasVerificationChecked() => VerificationChecked;
        public IDictionary<TaskDialogCommandLinkId, string> CommandLinks { get; } = new Dictionary<TaskDialogCommandLinkId, string>();
        public void AddCommandLink(TaskDialogCommandLinkId id, string mainContent) { CommandLinks[id] = mainContent; }
        public void AddCommandLink(TaskDialogCommandLinkId id, string mainContent, string supportingContent) { CommandLinks[id] = mainContent; }
    }

    public partial class UIDocument
    {
        /// <summary>Zooming is the view's: the ids shown last are kept.</summary>
        public ICollection<ElementId> ShownElements { get; private set; } = new List<ElementId>();
        public void ShowElements(ElementId elementId) { ShownElements = new List<ElementId> { elementId }; }
        public void ShowElements(ICollection<ElementId> elementIds) { ShownElements = elementIds.ToList(); }
        public void ShowElements(Element element) { ShowElements(element.Id); }
    }
}

namespace Autodesk.Revit.UI.Selection
{
    public partial class Selection
    {
        public void SetElementIds(ICollection<ElementId> elementIds) { Selected.Clear(); Selected.AddRange(elementIds); }
    }
}
