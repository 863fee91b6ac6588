// Part of the Revit stand-in (RevitAPI.dll): members 028 (Gravity.API.ModularSupportSystem) calls.
// Plain: values set on them are held; what needs Revit's geometry engine gives a neutral value.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Autodesk.Revit.DB
{
    /// <summary>Result of a projection or intersection: holds the values set on it.</summary>
    public partial class IntersectionResult : APIObject
    {
        public XYZ XYZPoint { get; set; }
        public UV UVPoint { get; set; }
        public double Distance { get; set; }
        public double Parameter { get; set; }
    }

    /// <summary>A triangulated geometry object: holds the vertices set on it.</summary>
    public partial class Mesh : GeometryObject
    {
        public IList<XYZ> Vertices { get; } = new List<XYZ>();
        /// <summary>
        /// The triangle count is always 0 in this stub, whatever vertices are added; Revit gives
        /// the mesh's real number of triangles.
        /// </summary>
        public int NumTriangles => 0;
    }

    public partial class UV
    {
        public static UV operator +(UV a, UV b) => new UV(a.U + b.U, a.V + b.V);
        public static UV operator -(UV a, UV b) => new UV(a.U - b.U, a.V - b.V);
        public static UV operator /(UV a, double d) => new UV(a.U / d, a.V / d);
    }

    public partial class ViewPlan : View { }
    public partial class ViewSection : View { }

    public partial class GeometryObject
    {
        public int Id { get; set; } = -1;
    }

    public partial class BoundingBoxXYZ : APIObject
    {
        public XYZ Min { get; set; } = XYZ.Zero;
        public XYZ Max { get; set; } = XYZ.Zero;
        public Transform Transform { get; set; } = Transform.Identity;
    }

    public partial class BoundingBoxUV : APIObject
    {
        public BoundingBoxUV() { }
        public BoundingBoxUV(double minU, double minV, double maxU, double maxV) { Min = new UV(minU, minV); Max = new UV(maxU, maxV); }
        public UV Min { get; set; } = new UV(0, 0);
        public UV Max { get; set; } = new UV(0, 0);
    }

    /// <summary>A face's underlying surface; projection needs Revit's engine (none here).</summary>
    public abstract partial class Surface : APIObject
    {
        /// <summary>
        /// This stub always throws; Revit's Surface.Project returns the point's UV on the surface
        /// and its distance.
        /// </summary>
        public void Project(XYZ point, out UV uv, out double distance) => throw new Autodesk.Revit.Exceptions.InvalidOperationException("No projection here.");
    }

    public partial class PlaneSurface : Surface { }

    public partial class Face
    {
        /// <summary>The face's UV box, as set on it.</summary>
        public BoundingBoxUV BoundingBoxUV { get; set; } = new BoundingBoxUV();
        public BoundingBoxUV GetBoundingBox() => BoundingBoxUV;
        /// <summary>
        /// Every UV gives the origin here; Revit evaluates the actual point of the face at that UV.
        /// </summary>
        public virtual XYZ Evaluate(UV params0) => XYZ.Zero;
        /// <summary>
        /// This stub gives the identity transform for any UV, where Revit gives the point and the
        /// surface derivatives there.
        /// </summary>
        public Transform ComputeDerivatives(UV point) => Transform.Identity;
        /// <summary>
        /// A plain face never projects in this stub; Revit returns the nearest point on the face,
        /// or null when the projection misses the face.
        /// </summary>
        public virtual IntersectionResult Project(XYZ point) => null;
        /// <summary>
        /// Only the rectangular UV box is tested here, so a point inside the box but outside a
        /// trimmed or holed face still counts as inside; Revit tests the face's real boundary.
        /// </summary>
        public bool IsInside(UV point) => point.U >= BoundingBoxUV.Min.U && point.U <= BoundingBoxUV.Max.U && point.V >= BoundingBoxUV.Min.V && point.V <= BoundingBoxUV.Max.V;
        public bool IsInside(UV point, out IntersectionResult result) { result = null; return IsInside(point); }
        /// <summary>
        /// This stub gives a new PlaneSurface for every face, while Revit gives the face's own
        /// surface type.
        /// </summary>
        public Surface GetSurface() => new PlaneSurface();
        /// <summary>
        /// This stub always gives an empty mesh, where Revit tessellates the face.
        /// </summary>
        public Mesh Triangulate() => new Mesh();
    }

    /// <summary>A plane face: points evaluate on its plane (origin + u·XVector + v·YVector), projection is orthogonal.</summary>
    public partial class PlanarFace
    {
        public XYZ XVector { get; set; } = XYZ.BasisX;
        public XYZ YVector { get; set; } = XYZ.BasisY;
        public override XYZ Evaluate(UV params0) => Origin + XVector * params0.U + YVector * params0.V;
        public override IntersectionResult Project(XYZ point)
        {
            var v = point - Origin;
            var uv = new UV(v.DotProduct(XVector), v.DotProduct(YVector));
            if (!IsInside(uv)) return null;
            var p = Evaluate(uv);
            return new IntersectionResult { XYZPoint = p, UVPoint = uv, Distance = point.DistanceTo(p) };
        }
    }

    public partial class Solid
    {
        public EdgeArray Edges { get; } = new EdgeArray();
    }

    public partial class GeometryElement
    {
        /// <summary>
        /// The transform is ignored and the same object is returned, while Revit returns a
        /// transformed copy.
        /// </summary>
        public GeometryElement GetTransformed(Transform transform) => this;
    }

    public partial class Options
    {
        public View View { get; set; }
    }

    public partial class Line
    {
        /// <summary>Distance from the point to the bounded line.</summary>
        public double Distance(XYZ point)
        {
            XYZ p0 = GetEndPoint(0), p1 = GetEndPoint(1), d = p1 - p0;
            double len2 = d.DotProduct(d);
            double t = len2 == 0 ? 0 : Math.Max(0, Math.Min(1, (point - p0).DotProduct(d) / len2));
            return point.DistanceTo(p0 + d * t);
        }
    }

    public enum ElementReferenceType
    {
        REFERENCE_TYPE_NONE = 0, REFERENCE_TYPE_LINEAR = 1, REFERENCE_TYPE_SURFACE = 2, REFERENCE_TYPE_FOREIGN = 3,
        REFERENCE_TYPE_INSTANCE = 4, REFERENCE_TYPE_CUT_EDGE = 5, REFERENCE_TYPE_MESH = 6, REFERENCE_TYPE_SUBELEMENT = 7
    }

    public partial class Reference
    {
        public ElementReferenceType ElementReferenceType { get; set; } = ElementReferenceType.REFERENCE_TYPE_NONE;
        /// <summary>Reads back what ConvertToStableRepresentation gives here (the element id); Nothing when it is not one.</summary>
        public static Reference ParseFromStableRepresentation(Document document, string representation)
        {
            if (!long.TryParse((representation ?? string.Empty).Split(':')[0], out var id)) throw new Exceptions.ArgumentException("Invalid stable representation.");
            var e = document.GetElement(new ElementId(id));
            return new Reference(e) { ElementId = new ElementId(id) };
        }
    }

    public enum FamilyInstanceReferenceType
    {
        Left = 0, CenterLeftRight = 1, Right = 2, Front = 3, CenterFrontBack = 4, Back = 5, Bottom = 6,
        CenterElevation = 7, Top = 8, NotAReference = 12, StrongReference = 13, WeakReference = 14
    }

    public partial class FamilyInstance
    {
        public XYZ HandOrientation { get; set; } = XYZ.BasisX;
        public XYZ FacingOrientation { get; set; } = XYZ.BasisY;
        public Element Host { get; set; }
        /// <summary>
        /// This stub always answers false, whereas Revit reports whether the instance's geometry
        /// differs from its symbol's.
        /// </summary>
        public bool HasModifiedGeometry() => false;
        /// <summary>Named references are the family's (none here unless set).</summary>
        public Dictionary<FamilyInstanceReferenceType, IList<Reference>> References { get; } = new Dictionary<FamilyInstanceReferenceType, IList<Reference>>();
        public IList<Reference> GetReferences(FamilyInstanceReferenceType referenceType) =>
            References.TryGetValue(referenceType, out var l) ? l : new List<Reference>();
        public FamilyInstanceReferenceType GetReferenceType(Reference reference) =>
            References.Where(kv => kv.Value.Contains(reference)).Select(kv => kv.Key).DefaultIfEmpty(FamilyInstanceReferenceType.NotAReference).First();
    }

    public partial class Parameter
    {
        internal Parameter CopyWithValue() => new Parameter(Definition.Name, _value);
    }

    public partial class FamilyInstance
    {
        /// <summary>
        /// A new instance gets the instance parameters its family defines: here the parameters set on
        /// the Family element, copied with their values.
        /// </summary>
        internal FamilyInstance WithInstanceParameters(Family family)
        {
            if (family != null) foreach (Parameter p in family.Parameters) AddParameter(p.CopyWithValue());
            return this;
        }
    }

    public partial class Element
    {
        /// <summary>The box set on the element (Revit's get_BoundingBox(view)).</summary>
        public BoundingBoxXYZ BoundingBoxXYZ { get; set; }
        public BoundingBoxXYZ BoundingBox(View view) => BoundingBoxXYZ;
        public BoundingBoxXYZ get_BoundingBox(View view) => BoundingBoxXYZ;
        /// <summary>
        /// This stub gives an empty list, while Revit lists the elements that produced the geometry
        /// object.
        /// </summary>
        public ICollection<ElementId> GetGeneratingElementIds(GeometryObject geometryObject) => new List<ElementId>();
    }

    public partial class Level
    {
        public double ProjectElevation { get => Elevation; set => Elevation = value; }
    }

    public partial class ReferencePlane
    {
        /// <summary>
        /// This stub gives the world XY plane at the origin for every reference plane; Revit gives
        /// the plane's own position and normal.
        /// </summary>
        public Plane GetPlane() => Plane.CreateByNormalAndOrigin(XYZ.BasisZ, XYZ.Zero);
    }

    public partial class Grid : Element
    {
        public Curve Curve { get; set; }
    }

    /// <summary>A dimension or alignment: the references it binds.</summary>
    public partial class Dimension : Element
    {
        public ReferenceArray References { get; } = new ReferenceArray();
    }

    public partial class ReferenceArray : APIObjectList<Reference> { }

    /// <summary>Passes the elements whose id is not in the set.</summary>
    public partial class ExclusionFilter : ElementFilter
    {
        private readonly HashSet<ElementId> _ids;
        public ExclusionFilter(ICollection<ElementId> idsToExclude) { _ids = new HashSet<ElementId>(idsToExclude); }
        public override bool PassesFilter(Element element) => !_ids.Contains(element.Id);
    }

    /// <summary>Passes the elements of any of the classes.</summary>
    public partial class ElementMulticlassFilter : ElementFilter
    {
        private readonly IList<Type> _types;
        public ElementMulticlassFilter(IList<Type> typeList) { _types = typeList; }
        public override bool PassesFilter(Element element) => _types.Any(t => t.IsInstanceOfType(element));
    }

    /// <summary>Intersection needs Revit's geometry engine: boxes set on the elements are compared; without boxes nothing intersects.</summary>
    public partial class ElementIntersectsElementFilter : ElementFilter
    {
        private readonly Element _element;
        public ElementIntersectsElementFilter(Element element) { _element = element; }
        public override bool PassesFilter(Element element)
        {
            BoundingBoxXYZ a = _element?.BoundingBoxXYZ, b = element.BoundingBoxXYZ;
            if (a == null || b == null || element.Id == _element.Id) return false;
            return a.Min.X <= b.Max.X && b.Min.X <= a.Max.X && a.Min.Y <= b.Max.Y && b.Min.Y <= a.Max.Y && a.Min.Z <= b.Max.Z && b.Min.Z <= a.Max.Z;
        }
    }

    public partial class ElementIntersectsSolidFilter : ElementFilter
    {
        public ElementIntersectsSolidFilter(Solid solid) { }
        /// <summary>
        /// No element passes in this stub, even one that meets the solid; Revit tests the solid
        /// against the element's geometry.
        /// </summary>
        public override bool PassesFilter(Element element) => false;
    }

    public partial class ReferenceIntersector
    {
        public ReferenceIntersector(View3D view3d) { _view = view3d; }
        public FindReferenceTarget TargetType { get; set; } = FindReferenceTarget.Element;
        public void SetFilter(ElementFilter filter) { _filter = filter; }
    }

    public partial class MEPCurve
    {
        public double Diameter { get; set; }
    }

    public static partial class UnitTypeId
    {
        public static ForgeTypeId SquareCentimeters => new ForgeTypeId("autodesk.unit.unit:squareCentimeters-1.0.1");
    }
}

namespace Autodesk.Revit.DB.Structure
{
    public enum StructuralType { NonStructural = 0, Beam = 1, Brace = 2, Column = 3, Footing = 4, UnknownFraming = 5 }
}

namespace Autodesk.Revit.DB.IFC
{
    public static partial class ExporterIFCUtils
    {
        /// <summary>Whether the instance has its own geometry (not the symbol's): as set on it (HasModifiedGeometry).</summary>
        public static bool UsesInstanceGeometry(FamilyInstance instance) => instance.HasModifiedGeometry();
    }
}

namespace Autodesk.Revit.Creation
{
    public partial class Document
    {
        /// <summary>Adds an instance of the symbol at the point, on the level, with the connectors its family defines placed through its transform.</summary>
        public DB.FamilyInstance NewFamilyInstance(DB.XYZ location, DB.FamilySymbol symbol, DB.Level level, DB.Structure.StructuralType structuralType)
        {
            var at = new DB.XYZ(location.X, location.Y, location.Z + (level?.Elevation ?? 0));
            var fi = _doc.AddElement(new DB.FamilyInstance
            {
                Symbol = symbol, TypeId = symbol.Id, Category = symbol.Category, Name = symbol.Name, LevelId = level?.Id ?? DB.ElementId.InvalidElementId,
                Location = new DB.LocationPoint { Point = at }, Transform = DB.Transform.CreateTranslation(at),
            }.WithInstanceParameters(symbol.Family));
            var templates = symbol.Family?.ConnectorTemplates;
            if (templates != null && templates.Count > 0)
            {
                fi.MEPModel = new DB.MEPModel(fi);
                foreach (var c in templates)
                    fi.MEPModel.ConnectorManager.Add(new DB.Connector(fi, fi.Transform.OfPoint(c.Origin), fi.Transform.OfVector(c.CoordinateSystem.BasisZ)) { Radius = c.Radius });
            }
            return fi;
        }
        /// <summary>A locked alignment in the view, holding the two references (Revit does not move them into line).</summary>
        public DB.Dimension NewAlignment(DB.View view, DB.Reference reference1, DB.Reference reference2)
        {
            if (view == null || reference1 == null || reference2 == null) throw new Autodesk.Revit.Exceptions.ArgumentNullException(view == null ? "view" : "reference");
            var d = _doc.AddElement(new DB.Dimension());
            d.References.Append(reference1); d.References.Append(reference2);
            return d;
        }
    }
}

namespace Autodesk.Revit.ApplicationServices
{
    public partial class Application
    {
        public IDictionary<string, string> LibraryPaths { get; } = new Dictionary<string, string>();
        public IDictionary<string, string> GetLibraryPaths() => LibraryPaths;
    }
}
