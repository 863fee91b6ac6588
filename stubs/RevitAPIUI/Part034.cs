// Part of the Revit stand-in (RevitAPIUI.dll): members 034 (Gravity.API) calls. Picks come from
// Selection.Picks as in Selection.cs; a point pick takes the next pick's GlobalPoint.
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB;

namespace Autodesk.Revit.UI.Selection
{
    public partial class Selection
    {
        public Reference PickObject(ObjectType objectType) => PickObject(objectType, (ISelectionFilter)null, null);
        public Reference PickObject(ObjectType objectType, string statusPrompt) => PickObject(objectType, (ISelectionFilter)null, statusPrompt);
        public IList<Reference> PickObjects(ObjectType objectType) => PickObjects(objectType, (ISelectionFilter)null, null);
        public IList<Reference> PickObjects(ObjectType objectType, string statusPrompt) => PickObjects(objectType, (ISelectionFilter)null, statusPrompt);
        public IList<Element> PickElementsByRectangle(string statusPrompt) =>
            PickObjects(ObjectType.Element, (ISelectionFilter)null, statusPrompt).Select(r => _doc.GetElement(r.ElementId)).Where(e => e != null).ToList();
        public XYZ PickPoint(string statusPrompt) => PickObject(ObjectType.PointOnElement, (ISelectionFilter)null, statusPrompt).GlobalPoint;
        public XYZ PickPoint() => PickPoint(null);
    }
}

namespace Autodesk.Revit.UI
{
    public partial class UIDocument
    {
        public View ActiveGraphicalView => ActiveView;
    }

    public partial class ExternalCommandData
    {
        public View View { get; set; }
    }

    public partial class UIApplication
    {
        /// <summary>The stand-in's UIApplication has no ribbon of its own: no panels.</summary>
        public List<RibbonPanel> GetRibbonPanels(string tabName) => new List<RibbonPanel>();
        /// <summary>Revit starts a drag of family files here; the stand-in drops at once, calling the handler.</summary>
        public static void DoDragDrop(object data, IDropHandler handler) => handler?.Execute(null, data);
        public static void DoDragDrop(ICollection<string> data) { }
    }
}
