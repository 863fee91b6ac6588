// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): transforms of elements, filters, ray casting and views. Moving and rotating are real; what needs Revit's engine (ray hits, previews) gives an empty result.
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
        public override bool Move(XYZ translation) { Curve = Curve.CreateTransformed(Transform.CreateTranslation(translation)); CarryOwner(Transform.CreateTranslation(translation)); return true; }
        public override bool Rotate(Line axis, double angle)
        {
            var r = Transform.CreateRotationAtPoint(axis.Direction, angle, axis.Origin);
            Curve = Curve.CreateTransformed(r);
            CarryOwner(r);
            return true;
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

    /// <summary>Ray casting needs Revit's geometry engine: no element is ever hit here.</summary>
    public partial class ReferenceIntersector
    {
        public ReferenceIntersector(ElementFilter filter, FindReferenceTarget targetType, View3D view3d) { }
        public IList<ReferenceWithContext> Find(XYZ origin, XYZ direction) => new List<ReferenceWithContext>();
        public ReferenceWithContext FindNearest(XYZ origin, XYZ direction) => null;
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
        /// <summary>A new duct of the type, running between the two connectors' origins.</summary>
        public static Duct Create(Document document, ElementId ductTypeId, ElementId levelId, Connector startConnector, Connector endConnector) =>
            document.AddElement(new Duct { TypeId = ductTypeId, LevelId = levelId, Location = new LocationCurve { Curve = Line.CreateBound(startConnector.Origin, endConnector.Origin) } });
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
