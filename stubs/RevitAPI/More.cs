// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): transforms of elements, filters, ray casting against planar faces and views. Moving and rotating are real; what needs Revit's engine (previews) gives an empty result.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace Autodesk.Revit.DB
{
    public partial class Transform
    {
        /// <summary>Revit's indexed property Basis: 0, 1, 2 give BasisX, BasisY, BasisZ.</summary>
        public XYZ Basis(int index) => index == 0 ? BasisX : index == 1 ? BasisY : index == 2 ? BasisZ : throw new Exceptions.ArgumentOutOfRangeException("index");
        public XYZ get_Basis(int index) => Basis(index);
    }

    public abstract partial class Curve
    {
        public double ApproximateLength => Length;
    }

    public partial class Edge
    {
        public IList<XYZ> Tessellate() => Curve == null ? new List<XYZ>() : new List<XYZ> { Curve.GetEndPoint(0), Curve.GetEndPoint(1) };
    }

    public abstract partial class Location
    {
        public virtual bool Move(XYZ translation) => false;
        public virtual bool Rotate(Line axis, double angle) => false;
        internal Element Owner { get; set; }
        /// <summary>Carries the owner along a move or rotation: an instance's transform and the owner's connectors (origin and coordinate system).</summary>
        protected void CarryOwner(Transform t)
        {
            if (Owner is Instance i) i.Transform = t.Multiply(i.Transform);
            if (Owner == null) return;
            foreach (var c in Document.ConnectorsOf(Owner))
            {
                var cs = c.CoordinateSystem;
                cs.Origin = t.OfPoint(cs.Origin); cs.BasisX = t.OfVector(cs.BasisX); cs.BasisY = t.OfVector(cs.BasisY); cs.BasisZ = t.OfVector(cs.BasisZ);
            }
        }
    }

    public partial class LocationPoint
    {
        public override bool Move(XYZ translation) { Point = Point + translation; CarryOwner(Transform.CreateTranslation(translation)); return true; }
        public override bool Rotate(Line axis, double angle)
        {
            var r = Transform.CreateRotationAtPoint(axis.Direction, angle, axis.Origin);
            Point = r.OfPoint(Point);
            Rotation += angle;
            CarryOwner(r);
            return true;
        }
    }

    public partial class LocationCurve
    {
        public override bool Move(XYZ translation) { _curve = _curve.CreateTransformed(Transform.CreateTranslation(translation)); CarryOwner(Transform.CreateTranslation(translation)); return true; }
        public override bool Rotate(Line axis, double angle)
        {
            var r = Transform.CreateRotationAtPoint(axis.Direction, angle, axis.Origin);
            _curve = _curve.CreateTransformed(r);
            CarryOwner(r);
            return true;
        }
        /// <summary>Each end connector of an MEP curve goes to the new end of the end it stood at, facing out along the curve.</summary>
        private void CarryEnds(Curve old)
        {
            if (old == null || _curve == null || !(Owner is MEPCurve m)) return;
            XYZ p0 = _curve.GetEndPoint(0), p1 = _curve.GetEndPoint(1), dir = (p1 - p0).Normalize();
            foreach (Connector c in m.ConnectorManager.Connectors)
            {
                if (c.ConnectorType != ConnectorType.End) continue;
                var atStart = c.Origin.DistanceTo(old.GetEndPoint(0)) <= c.Origin.DistanceTo(old.GetEndPoint(1));
                c.SetFrame(atStart ? p0 : p1, atStart ? dir.Negate() : dir);
            }
        }
    }

    public static partial class ElementTransformUtils
    {
        public static void MoveElement(Document document, ElementId elementToMove, XYZ translation) =>
            document.GetElement(elementToMove)?.Location?.Move(translation);
        public static void RotateElement(Document document, ElementId elementToRotate, Line axis, double angle) =>
            document.GetElement(elementToRotate)?.Location?.Rotate(axis, angle);
    }

    public partial class ElementClassFilter
    {
        private readonly bool _inverted;
        public ElementClassFilter(Type type, bool inverted) : this(type) { _inverted = inverted; }
    }

    public partial class ElementMulticategoryFilter : ElementFilter
    {
        private readonly HashSet<long> _cats;
        public ElementMulticategoryFilter(ICollection<BuiltInCategory> categories) { _cats = new HashSet<long>(categories.Select(c => (long)c)); }
        public override bool PassesFilter(Element element) => element.Category != null && _cats.Contains(element.Category.Id.Value);
    }

    public partial class LogicalOrFilter : ElementFilter
    {
        private readonly ElementFilter _a, _b;
        public LogicalOrFilter(ElementFilter filter1, ElementFilter filter2) { _a = filter1; _b = filter2; }
        public override bool PassesFilter(Element element) => PassesAny(element);
    }

    public partial class FilteredElementIterator : IDisposable
    {
        private readonly List<Element> _items;
        private int _index = -1;
        internal FilteredElementIterator(IEnumerable<Element> items) { _items = items.ToList(); }
        public Element Current => _items[_index];
        public bool MoveNext() => ++_index < _items.Count;
        public void Reset() => _index = -1;
        public void Dispose() { }
    }

    public partial class FilteredElementCollector
    {
        public FilteredElementIterator GetElementIterator() => new FilteredElementIterator(_elements);
    }

    public enum FindReferenceTarget { Element = 0, Mesh = 1, Edge = 2, Curve = 3, Face = 4, All = 5 }

    public partial class ReferenceWithContext : APIObject
    {
        public ReferenceWithContext(Reference reference, double proximity) { _reference = reference; Proximity = proximity; }
        private readonly Reference _reference;
        public double Proximity { get; }
        public Reference GetReference() => _reference;
    }

    /// <summary>
    /// Casts the ray against the planar faces of the view document's elements the filter passes (their
    /// geometry as set on them): each hit inside a face gives a reference (to the face, or to the element
    /// for the Element target) with the hit point, the distance along the ray as proximity, nearest first.
    /// Edges, curves and meshes are not hit.
    /// </summary>
    public partial class ReferenceIntersector
    {
        private readonly View3D _view;
        private ElementFilter _filter;
        public ReferenceIntersector(ElementFilter filter, FindReferenceTarget targetType, View3D view3d) { _filter = filter; TargetType = targetType; _view = view3d; }
        public IList<ReferenceWithContext> Find(XYZ origin, XYZ direction)
        {
            var d = direction.Normalize();
            var hits = new List<ReferenceWithContext>();
            if (TargetType != FindReferenceTarget.Face && TargetType != FindReferenceTarget.Element && TargetType != FindReferenceTarget.All) return hits;
            var type = TargetType == FindReferenceTarget.Element ? ElementReferenceType.REFERENCE_TYPE_NONE : ElementReferenceType.REFERENCE_TYPE_SURFACE;
            foreach (var e in _view.Document.Elements.Where(e => _filter == null || _filter.PassesFilter(e)))
                foreach (var f in PlanarFaces(e.GeometryElement))
                {
                    double den = d.DotProduct(f.FaceNormal);
                    if (Math.Abs(den) < 1e-9) continue;
                    double t = (f.Origin - origin).DotProduct(f.FaceNormal) / den;
                    XYZ p = origin + d * t, v = p - f.Origin;
                    if (t < 0 || !f.IsInside(new UV(v.DotProduct(f.XVector), v.DotProduct(f.YVector)))) continue;
                    hits.Add(new ReferenceWithContext(new Reference(e) { GlobalPoint = p, ElementReferenceType = type }, t));
                }
            return hits.OrderBy(h => h.Proximity).ToList();
        }
        public ReferenceWithContext FindNearest(XYZ origin, XYZ direction) => Find(origin, direction).FirstOrDefault();
        private static IEnumerable<PlanarFace> PlanarFaces(GeometryElement geometry) =>
            geometry == null ? Enumerable.Empty<PlanarFace>() : geometry.SelectMany(o =>
                o is Solid s ? s.Faces.OfType<PlanarFace>() : o is GeometryInstance gi ? PlanarFaces(gi.GetInstanceGeometry()) : Enumerable.Empty<PlanarFace>());
    }

    public partial class ReferencePlane : Element { }

    public partial class ParameterElement : Element
    {
        public Definition Definition { get; set; }
        public Definition GetDefinition() => Definition;
    }

    public partial class Element
    {
        public Parameter Parameter(Definition definition) => definition == null ? null : LookupParameter(definition.Name);
        public Parameter get_Parameter(Definition definition) => Parameter(definition);
    }

    public partial class FamilyInstance
    {
        public List<ElementId> SubComponentIds { get; } = new List<ElementId>();
        public ICollection<ElementId> GetSubComponentIds() => SubComponentIds.ToList();
        public Element SuperComponent { get; set; }
    }


    public enum ViewDiscipline { Architectural = 1, Structural = 2, Mechanical = 4, Electrical = 8, Plumbing = 16, Coordination = 4095 }
    public enum DisplayStyle { Undefined = -1, Wireframe = 1, HLR = 2, Shading = 3, ShadingWithEdges = 4, Rendering = 5, Realistic = 6, FlatColors = 7, RealisticWithEdges = 8 }

    public partial class View
    {
        public XYZ ViewDirection { get; set; } = XYZ.BasisZ;
        public XYZ UpDirection { get; set; } = XYZ.BasisY;
        public XYZ RightDirection { get; set; } = XYZ.BasisX;
        public int Scale { get; set; } = 100;
        public ViewDiscipline Discipline { get; set; } = ViewDiscipline.Coordination;
        public ViewDetailLevel DetailLevel { get; set; } = ViewDetailLevel.Coarse;
        public DisplayStyle DisplayStyle { get; set; } = DisplayStyle.Wireframe;
    }

    public partial class View3D
    {
        public static View3D CreateIsometric(Document document, ElementId viewFamilyTypeId) =>
            document.AddElement(new View3D { ViewType = ViewType.ThreeD, TypeId = viewFamilyTypeId });
    }
}

namespace Autodesk.Revit.DB.Mechanical
{
    public partial class DuctType : ElementType { }

    public partial class Duct
    {
        /// <summary>A new duct of the type between the two connectors' origins, joined to both.</summary>
        public static Duct Create(Document document, ElementId ductTypeId, ElementId levelId, Connector startConnector, Connector endConnector) =>
            Plumbing.Pipe.Place(document, new Duct(), ductTypeId, levelId, startConnector.Origin, endConnector.Origin, startConnector, endConnector);
    }
}

namespace Autodesk.Revit.DB
{
    public partial class LogicalOrFilter
    {
        private readonly IList<ElementFilter> _all;
        public LogicalOrFilter(IList<ElementFilter> filters) { _all = filters.ToList(); }
        private bool PassesAny(Element e) => _all != null ? _all.Any(f => f.PassesFilter(e)) : _a.PassesFilter(e) || _b.PassesFilter(e);
    }

    public partial class LogicalAndFilter : ElementFilter
    {
        private readonly ElementFilter _a, _b;
        public LogicalAndFilter(ElementFilter filter1, ElementFilter filter2) { _a = filter1; _b = filter2; }
        public override bool PassesFilter(Element element) => _a.PassesFilter(element) && _b.PassesFilter(element);
    }
}

namespace Autodesk.Revit.DB.Electrical
{
    public partial class CableTray : MEPCurve { }
    public partial class Conduit : MEPCurve { }
    public partial class Wire : MEPCurve { }
}
