// Stand-in for Revit's API (RevitAPIUI.dll, Autodesk.Revit.UI.Selection): what the user picks is set beforehand by a test or host.
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB;

namespace Autodesk.Revit.UI.Selection
{
    public enum ObjectType { Nothing = 0, Element = 1, PointOnElement = 2, Edge = 3, Face = 4, LinkedElement = 5, Subelement = 6 }

    public interface ISelectionFilter
    {
        bool AllowElement(Element elem);
        bool AllowReference(Reference reference, XYZ position);
    }

    /// <summary>
    /// The current selection, and the picks the user will make (<see cref="Picks"/>, in order). A pick
    /// the filter refuses is passed over, as Revit would not let it be clicked; when none is left the
    /// pick is cancelled, as with Esc.
    /// </summary>
    public partial class Selection
    {
        private readonly Document _doc;
        public Selection(Document document) { _doc = document; }
        public Queue<Reference> Picks { get; } = new Queue<Reference>();

        /// <summary>The elements selected before the command ran.</summary>
        public List<ElementId> Selected { get; } = new List<ElementId>();
        public ICollection<ElementId> GetElementIds() => Selected.ToList();

        private bool Allowed(ISelectionFilter filter, Reference r) =>
            filter == null || (filter.AllowElement(_doc.GetElement(r.ElementId)) && filter.AllowReference(r, r.GlobalPoint));

        public Reference PickObject(ObjectType objectType, ISelectionFilter selectionFilter) => PickObject(objectType, selectionFilter, null);
        public Reference PickObject(ObjectType objectType, ISelectionFilter selectionFilter, string statusPrompt)
        {
            while (Picks.Count > 0)
            {
                var r = Picks.Dequeue();
                if (Allowed(selectionFilter, r)) return r;
            }
            throw new Exceptions.OperationCanceledException("The user cancelled the pick.");
        }

        public IList<Reference> PickObjects(ObjectType objectType, ISelectionFilter selectionFilter, string statusPrompt)
        {
            var picked = new List<Reference>();
            while (Picks.Count > 0)
            {
                var r = Picks.Dequeue();
                if (Allowed(selectionFilter, r)) picked.Add(r);
            }
            return picked;
        }
    }
}
