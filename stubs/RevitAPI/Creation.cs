// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.Creation and Autodesk.Revit.DB): sketch planes and model curves added to the in-memory document.
namespace Autodesk.Revit.DB
{
    public partial class SketchPlane : Element
    {
        public Plane Plane { get; private set; }
        public Plane GetPlane() => Plane;
        /// <summary>
        /// Adds the element whether or not a transaction is open; Revit throws when a document is
        /// modified outside one.
        /// </summary>
        public static SketchPlane Create(Document document, Plane plane) => document.AddElement(new SketchPlane { Plane = plane });
    }

    public partial class CurveElement : Element
    {
        public Curve GeometryCurve { get; set; }
        public SketchPlane SketchPlane { get; set; }
    }

    public partial class ModelCurve : CurveElement { }
    public partial class ModelLine : ModelCurve { }

    public partial class Document
    {
        private Creation.Document _create;
        public Creation.Document Create => _create ?? (_create = new Creation.Document(this));
    }

}

namespace Autodesk.Revit.Creation
{
    public partial class Document
    {
        private readonly DB.Document _doc;
        internal Document(DB.Document doc) { _doc = doc; }
        public DB.ModelCurve NewModelCurve(DB.Curve geometryCurve, DB.SketchPlane sketchPlane) =>
            _doc.AddElement(geometryCurve is DB.Line
                ? new DB.ModelLine { GeometryCurve = geometryCurve, SketchPlane = sketchPlane }
                : new DB.ModelCurve { GeometryCurve = geometryCurve, SketchPlane = sketchPlane });
    }
}
