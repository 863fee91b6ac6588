// Part of the Revit stand-in (RevitAPI.dll): members 034 (Gravity.API, the add-in's start and
// commands) calls. Plain: values held, geometry arithmetic real, engine work neutral.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Autodesk.Revit.DB
{
    public enum CategoryType { Invalid = 0, Model = 1, Annotation = 2, Internal = 3, AnalyticalModel = 4 }

    public partial class Category
    {
        public CategoryType CategoryType { get; set; } = CategoryType.Model;
        public static bool IsBuiltInCategory(ForgeTypeId categoryTypeId) => categoryTypeId != null && (categoryTypeId.TypeId ?? "").StartsWith("autodesk.revit.category");
    }

    public partial class Document
    {
        public bool IsLinked { get; set; }
        public ProjectLocation ActiveProjectLocation { get; set; } = new ProjectLocation();

        /// <summary>Removes the element (and the elements it hosts or owns: none here); returns the ids deleted.</summary>
        public ICollection<ElementId> Delete(ElementId elementId)
        {
            var gone = new List<ElementId>();
            var e = GetElement(elementId);
            if (e == null) throw new Exceptions.ArgumentException("The element does not exist in the document.");
            foreach (var c in ConnectorsOf(e)) foreach (var r in c.AllRefs.Cast<Connector>().ToList()) c.DisconnectFrom(r);
            _elements.Remove(e);
            gone.Add(elementId);
            return gone;
        }
        public ICollection<ElementId> Delete(ICollection<ElementId> elementIds) => elementIds.ToList().SelectMany(Delete).ToList();

        internal static IEnumerable<Connector> ConnectorsOf(Element e)
        {
            var cm = (e as MEPCurve)?.ConnectorManager ?? (e as FamilyInstance)?.MEPModel?.ConnectorManager;
            return cm == null ? Enumerable.Empty<Connector>() : cm.Connectors.Cast<Connector>();
        }
    }

    public abstract partial class Curve
    {
        private bool _unbound;
        public bool IsBound => !_unbound;
        public Curve Clone() => (Curve)MemberwiseClone();
        public void MakeUnbound() => _unbound = true;
        /// <summary>The stand-in keeps the end points; only the bound flag changes.</summary>
        public void MakeBound(double startParameter, double endParameter) => _unbound = false;
        /// <summary>
        /// Only the two end points are returned here. Revit gives these for a line too, but for an
        /// arc or other curve it gives many points along it.
        /// </summary>
        public IList<XYZ> Tessellate() => new List<XYZ> { GetEndPoint(0), GetEndPoint(1) };

        /// <summary>The nearest point of the curve (of its infinite line when unbound) and its distance.</summary>
        public IntersectionResult Project(XYZ point)
        {
            XYZ p0 = GetEndPoint(0), d = GetEndPoint(1) - p0;
            double len2 = d.DotProduct(d);
            double t = len2 == 0 ? 0 : (point - p0).DotProduct(d) / len2;
            if (!_unbound) t = Math.Max(0, Math.Min(1, t));
            var q = p0 + d * t;
            return new IntersectionResult { XYZPoint = q, Distance = q.DistanceTo(point), Parameter = t * Math.Sqrt(len2) };
        }

        /// <summary>Line with line: the crossing point (Overlap), Disjoint when they do not meet, Equal when they lie on one another.</summary>
        public SetComparisonResult Intersect(Curve curve, out IntersectionResultArray resultArray)
        {
            // Every curve is treated as the straight segment between its end points, where Revit
            // intersects arcs and other curves by their true shape.
            resultArray = null;
            XYZ p = GetEndPoint(0), r = GetEndPoint(1) - p, q = curve.GetEndPoint(0), s = curve.GetEndPoint(1) - q;
            var rxs = r.CrossProduct(s);
            double den = rxs.DotProduct(rxs);
            if (den < 1e-18) return (q - p).CrossProduct(r).GetLength() < 1e-9 ? SetComparisonResult.Equal : SetComparisonResult.Disjoint;
            double t = (q - p).CrossProduct(s).DotProduct(rxs) / den, u = (q - p).CrossProduct(r).DotProduct(rxs) / den;
            XYZ a = p + r * t, b = q + s * u;
            if (a.DistanceTo(b) > 1e-9) return SetComparisonResult.Disjoint;
            if (!_unbound && (t < -1e-9 || t > 1 + 1e-9)) return SetComparisonResult.Disjoint;
            if (!curve._unbound && (u < -1e-9 || u > 1 + 1e-9)) return SetComparisonResult.Disjoint;
            resultArray = new IntersectionResultArray();
            resultArray.Append(new IntersectionResult { XYZPoint = a });
            return SetComparisonResult.Overlap;
        }
    }

    public partial class IntersectionResultArray : APIObject, System.Collections.IEnumerable
    {
        private readonly List<IntersectionResult> _items = new List<IntersectionResult>();
        public int Size => _items.Count;
        public bool IsEmpty => _items.Count == 0;
        public void Append(IntersectionResult item) => _items.Add(item);
        public IntersectionResult this[int index] => _items[index];
        public System.Collections.IEnumerator GetEnumerator() => _items.GetEnumerator();
    }

    public partial class Transform
    {
        public double Determinant =>
            BasisX.DotProduct(BasisY.CrossProduct(BasisZ));
        public Transform ScaleBasis(double scale) => new Transform(this) { BasisX = BasisX * scale, BasisY = BasisY * scale, BasisZ = BasisZ * scale };
        /// <summary>Mirror in the plane: v' = v - 2 (v.n) n about the plane's origin.</summary>
        public static Transform CreateReflection(Plane plane)
        {
            var n = plane.Normal.Normalize();
            XYZ M(XYZ v) => v - n * (2 * v.DotProduct(n));
            var o = plane.Origin;
            return new Transform(Identity) { BasisX = M(XYZ.BasisX), BasisY = M(XYZ.BasisY), BasisZ = M(XYZ.BasisZ), Origin = n * (2 * o.DotProduct(n)) };
        }
    }

    public partial class Plane
    {
        public static Plane CreateByThreePoints(XYZ point1, XYZ point2, XYZ point3) =>
            CreateByNormalAndOrigin((point2 - point1).CrossProduct(point3 - point1), point1);
    }

    public static partial class UnitUtils
    {
        public static double Convert(double value, ForgeTypeId currentUnitTypeId, ForgeTypeId desiredUnitTypeId) =>
            ConvertFromInternalUnits(ConvertToInternalUnits(value, currentUnitTypeId), desiredUnitTypeId);
    }

    public partial class Family
    {
        public Dictionary<ElementId, ISet<ElementId>> FamilyTypeParameterValues { get; } = new Dictionary<ElementId, ISet<ElementId>>();
        public ISet<ElementId> GetFamilyTypeParameterValues(ElementId parameterId) =>
            FamilyTypeParameterValues.TryGetValue(parameterId, out var s) ? s : new HashSet<ElementId>();
    }

    public partial class FamilyManager
    {
        /// <summary>The family parameter associated with an element parameter, by the associations set in AssociatedParameters.</summary>
        public FamilyParameter GetAssociatedFamilyParameter(Parameter elementParameter) =>
            Parameters.Cast<FamilyParameter>().FirstOrDefault(fp => fp.AssociatedParameters.Cast<Parameter>().Contains(elementParameter));
        public FamilyTypeSet Types { get; } = new FamilyTypeSet();
    }

    public partial class FamilyTypeSet : APIObject, System.Collections.IEnumerable
    {
        internal readonly List<FamilyType> Items = new List<FamilyType>();
        public int Size => Items.Count;
        public void Insert(FamilyType type) => Items.Add(type);
        public FamilyTypeSetIterator ForwardIterator() => new FamilyTypeSetIterator(Items);
        public System.Collections.IEnumerator GetEnumerator() => ForwardIterator();
    }

    public partial class FamilyTypeSetIterator : APIObject, System.Collections.IEnumerator
    {
        private readonly List<FamilyType> _items; private int _i = -1;
        internal FamilyTypeSetIterator(List<FamilyType> items) { _items = items; }
        public object Current => _items[_i];
        public bool MoveNext() => ++_i < _items.Count;
        public void Reset() => _i = -1;
    }

    public partial class ReferencePlane
    {
        public Reference GetReference() => new Reference(this);
        public XYZ BubbleEnd { get; set; }
        public XYZ FreeEnd { get; set; }
        public XYZ Normal { get; set; }
    }

    public partial class CurveLoop : IEnumerable<Curve>
    {
        private readonly List<Curve> _curves = new List<Curve>();
        public void Append(Curve curve) => _curves.Add(curve);
        public IEnumerator<Curve> GetEnumerator() => _curves.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => _curves.GetEnumerator();
    }

    public partial class PlanarFace
    {
        /// <summary>
        /// This stub always gives no loops, while Revit gives the face's boundary loops.
        /// </summary>
        public IList<CurveLoop> GetEdgesAsCurveLoops() => new List<CurveLoop>();
    }

    public partial class View
    {
        private readonly Dictionary<ElementId, OverrideGraphicSettings> _filters = new Dictionary<ElementId, OverrideGraphicSettings>();
        public void AddFilter(ElementId filterElementId) { if (!_filters.ContainsKey(filterElementId)) _filters[filterElementId] = new OverrideGraphicSettings(); }
        public ICollection<ElementId> GetFilters() => _filters.Keys.ToList();
        public OverrideGraphicSettings GetFilterOverrides(ElementId filterElementId) => _filters.TryGetValue(filterElementId, out var o) ? o : new OverrideGraphicSettings();
        public void SetFilterOverrides(ElementId filterElementId, OverrideGraphicSettings settings) => _filters[filterElementId] = settings;
        public SketchPlane SketchPlane { get; set; }
        /// <summary>
        /// This stub does nothing; Revit displays the view's active work plane.
        /// </summary>
        public void ShowActiveWorkPlane() { }
    }

    public partial class OverrideGraphicSettings
    {
        public bool Halftone { get; private set; }
        public OverrideGraphicSettings SetHalftone(bool halftone) { Halftone = halftone; return this; }
        public Color ProjectionLineColor { get; private set; }
        public OverrideGraphicSettings SetProjectionLineColor(Color color) { ProjectionLineColor = color; return this; }
    }

    public partial class SelectionFilterElement : Element
    {
        private readonly List<ElementId> _ids = new List<ElementId>();
        public static SelectionFilterElement Create(Document document, string name) => document.AddElement(new SelectionFilterElement { Name = name });
        public void SetElementIds(ICollection<ElementId> ids) { _ids.Clear(); _ids.AddRange(ids); }
        public void AddSet(ICollection<ElementId> ids) => _ids.AddRange(ids);
        public ICollection<ElementId> GetElementIds() => _ids.ToList();
    }

    public static partial class ElementTransformUtils
    {
        public static void RotateElements(Document document, ICollection<ElementId> elementsToRotate, Line axis, double angle)
        {
            foreach (var id in elementsToRotate) RotateElement(document, id, axis, angle);
        }
    }

    public partial class Parameter
    {
        /// <summary>Sets the value from text: a number for Double/Integer storage, else the text.</summary>
        public bool SetValueString(string valueString)
        {
            // Revit reads the text in the document's display units. Here a Double takes the bare
            // invariant-culture number as its stored value, so "1.5" is stored as 1.5, and text
            // carrying a unit symbol fails to parse and falls to the final line.
            if (StorageType == StorageType.Double && double.TryParse(valueString, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out var d)) return Set(d);
            if (StorageType == StorageType.Integer && int.TryParse(valueString, out var i)) return Set(i);
            return StorageType == StorageType.String && Set(valueString);
        }
    }

    public partial class Connector
    {
        public bool IsValidObject => Owner == null || Owner.Document == null || Owner.Document.GetElement(Owner.Id) != null;
    }

    public partial class MEPCurve
    {
        public void SetSystemType(ElementId systemTypeId) => SystemTypeId = systemTypeId;
        public ElementId SystemTypeId { get; set; } = ElementId.InvalidElementId;
    }

    public partial class Group : Element
    {
        private readonly List<ElementId> _members = new List<ElementId>();
        internal Group(IEnumerable<ElementId> members) { _members.AddRange(members); Location = new GroupLocation(this); }

        /// <summary>Moving a group moves its members (their locations carry their connectors).</summary>
        private sealed class GroupLocation : Location
        {
            private readonly Group _group;
            public GroupLocation(Group group) { _group = group; }
            public override bool Move(XYZ translation)
            {
                foreach (var e in _group._members.Select(id => _group.Document.GetElement(id)).Where(e => e != null))
                    e.Location?.Move(translation);
                return true;
            }
        }
        public IList<ElementId> GetMemberIds() => _members.ToList();
        /// <summary>Ends the group: the members stay, the group element is removed.</summary>
        public ICollection<ElementId> UngroupMembers() { var ids = _members.ToList(); Document?.Delete(Id); _members.Clear(); return ids; }
    }

    public partial class SubTransaction : IDisposable
    {
        public SubTransaction(Document document) { Document = document; }
        public Document Document { get; }
        /// <summary>
        /// These statuses are fixed, and RollBack undoes nothing here, whereas Revit's RollBack
        /// reverts the changes made since Start.
        /// </summary>
        public TransactionStatus Start() => TransactionStatus.Started;
        public TransactionStatus Commit() => TransactionStatus.Committed;
        public TransactionStatus RollBack() => TransactionStatus.RolledBack;
        public void Dispose() { }
    }

    public partial class TransactionGroup : IDisposable
    {
        public TransactionGroup(Document document) { Document = document; }
        public TransactionGroup(Document document, string name) : this(document) { Name = name; }
        public Document Document { get; }
        public string Name { get; set; }
        /// <summary>
        /// These statuses are fixed; RollBack undoes nothing and Assimilate merges nothing here,
        /// where Revit reverts or merges the group's transactions.
        /// </summary>
        public TransactionStatus Start() => TransactionStatus.Started;
        public TransactionStatus Start(string name) { Name = name; return TransactionStatus.Started; }
        public TransactionStatus Commit() => TransactionStatus.Committed;
        public TransactionStatus Assimilate() => TransactionStatus.Committed;
        public TransactionStatus RollBack() => TransactionStatus.RolledBack;
        public void Dispose() { }
    }

    public partial class ViewSheet : View { }
    public partial class Wall : HostObject { }
    public partial class HostObject : Element { }

    public partial class ProjectLocation : Element
    {
        /// <summary>
        /// Every point gives an all-zero position here; Revit gives the point's shared coordinates
        /// at this project location.
        /// </summary>
        public ProjectPosition GetProjectPosition(XYZ point) => new ProjectPosition(0, 0, 0, 0);
        public SiteLocation GetSiteLocation() => new SiteLocation();
    }

    public partial class ProjectPosition : APIObject
    {
        public ProjectPosition(double eastWest, double northSouth, double elevation, double angle) { EastWest = eastWest; NorthSouth = northSouth; Elevation = elevation; Angle = angle; }
        public double EastWest { get; set; }
        public double NorthSouth { get; set; }
        public double Elevation { get; set; }
        public double Angle { get; set; }
    }

    public partial class SiteLocation : Element
    {
        public double Latitude { get; set; }
        public double Longitude { get; set; }
        public double Elevation { get; set; }
        public double TimeZone { get; set; }
        public string PlaceName { get; set; } = string.Empty;
    }

    public partial class BasePoint : Element
    {
        public XYZ Position { get; set; } = XYZ.Zero;
        /// <summary>
        /// A new base point at the origin, not one found in the document, is returned here, unlike
        /// Revit, which gives the document's own point.
        /// </summary>
        public static BasePoint GetProjectBasePoint(Document document) => new BasePoint();
        public static BasePoint GetSurveyPoint(Document document) => new BasePoint();
    }

    public static partial class LabelUtils
    {
        /// <summary>
        /// The enum name without its prefix is returned here; Revit gives the category's
        /// user-visible, localized name.
        /// </summary>
        public static string GetLabelFor(BuiltInCategory category) => category.ToString().Replace("OST_", "");
        public static string GetLabelFor(BuiltInParameter parameter) => parameter.ToString();
    }

    public static partial class ParameterFilterUtilities
    {
        public static ICollection<ElementId> GetAllFilterableCategories() =>
            Enum.GetValues(typeof(BuiltInCategory)).Cast<BuiltInCategory>().Select(c => new ElementId(c)).ToList();
    }
}

namespace Autodesk.Revit.DB.Events
{
    public partial class DocumentChangedEventArgs
    {
        public List<ElementId> AddedElementIds { get; } = new List<ElementId>();
        public ICollection<ElementId> GetAddedElementIds() => new List<ElementId>(AddedElementIds);
    }
}

namespace Autodesk.Revit.DB.Architecture
{
    public partial class Room : Element
    {
        public string Number { get; set; } = string.Empty;
    }

    public partial class RoomTag : Element
    {
        public Room Room { get; set; }
    }
    public partial class RoomTagFilter : ElementFilter
    {
        public override bool PassesFilter(Element element) => element is RoomTag;
    }
}

namespace Autodesk.Revit.DB.Mechanical
{
    /// <summary>The MEP model of a duct or pipe fitting: its part type.</summary>
    public partial class MechanicalFitting : MEPModel
    {
        public MechanicalFitting(Element owner) : base(owner) { }
        public PartType PartType { get; set; } = PartType.Normal;
    }

    public partial class MechanicalSystemType : MEPSystemType { }

    public partial class Duct
    {
        public static Duct Create(Document document, ElementId systemTypeId, ElementId ductTypeId, ElementId levelId, XYZ startPoint, XYZ endPoint) =>
            Plumbing.Pipe.Place(document, new Duct { SystemTypeId = systemTypeId }, ductTypeId, levelId, startPoint, endPoint, null, null);
        public static Duct Create(Document document, ElementId ductTypeId, ElementId levelId, Connector startConnector, XYZ endPoint) =>
            Plumbing.Pipe.Place(document, new Duct(), ductTypeId, levelId, startConnector.Origin, endPoint, startConnector, null);
    }
}

namespace Autodesk.Revit.DB.Plumbing
{
    public partial class Pipe
    {
        public static Pipe Create(Document document, ElementId systemTypeId, ElementId pipeTypeId, ElementId levelId, XYZ startPoint, XYZ endPoint) =>
            Place(document, new Pipe { SystemTypeId = systemTypeId }, pipeTypeId, levelId, startPoint, endPoint, null, null);
        public static Pipe Create(Document document, ElementId pipeTypeId, ElementId levelId, Connector startConnector, Connector endConnector) =>
            Place(document, new Pipe(), pipeTypeId, levelId, startConnector.Origin, endConnector.Origin, startConnector, endConnector);
        public static Pipe Create(Document document, ElementId pipeTypeId, ElementId levelId, Connector startConnector, XYZ endPoint) =>
            Place(document, new Pipe(), pipeTypeId, levelId, startConnector.Origin, endPoint, startConnector, null);

        /// <summary>Adds the curve with an end connector at each end (radius from the given connector; a duct takes its type's shape), joined to the given connectors.</summary>
        internal static T Place<T>(Document document, T curve, ElementId typeId, ElementId levelId, XYZ p0, XYZ p1, Connector c0, Connector c1) where T : MEPCurve
        {
            curve.TypeId = typeId;
            curve.LevelId = levelId;
            curve.ReferenceLevel = document.GetElement(levelId) as Level;
            curve.Location = new LocationCurve { Curve = Line.CreateBound(p0, p1) };
            document.AddElement(curve);
            var dir = (p1 - p0).Normalize();
            var radius = (c0 ?? c1)?.Radius ?? 0;
            // A duct of a rectangular or oval type is sized by width and height, not by a diameter.
            var shape = (document.GetElement(typeId) as Mechanical.DuctType)?.Shape ?? ConnectorProfileType.Round;
            if (curve is Pipe) curve.AddParameter(new Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, radius * 2));
            else if (shape != ConnectorProfileType.Round)
            {
                curve.AddParameter(new Parameter(BuiltInParameter.RBS_CURVE_WIDTH_PARAM, (c0 ?? c1)?.Width ?? 0));
                curve.AddParameter(new Parameter(BuiltInParameter.RBS_CURVE_HEIGHT_PARAM, (c0 ?? c1)?.Height ?? 0));
            }
            else curve.AddParameter(new Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM, radius * 2));
            var e0 = curve.ConnectorManager.Add(new Connector(curve, p0, -dir) { Radius = radius, Shape = shape });
            var e1 = curve.ConnectorManager.Add(new Connector(curve, p1, dir) { Radius = radius, Shape = shape });
            c0?.ConnectTo(e0);
            c1?.ConnectTo(e1);
            return curve;
        }
    }

    public static partial class PlumbingUtils
    {
        public static bool HasOpenConnector(Document document, ElementId pipeId)
        {
            var cm = (document.GetElement(pipeId) as MEPCurve)?.ConnectorManager;
            return cm != null && cm.Connectors.Cast<Connector>().Any(c => !c.IsConnected);
        }
    }
}

namespace Autodesk.Revit.Creation
{
    public partial class Document
    {
        /// <summary>A union family instance at the two connectors' midpoint, joined to both.</summary>
        public DB.FamilyInstance NewUnionFitting(DB.Connector connector1, DB.Connector connector2)
        {
            var fi = new DB.FamilyInstance { Category = connector1.Owner?.Category };
            fi.MEPModel = new DB.MEPModel(fi);
            fi.Location = new DB.LocationPoint { Point = (connector1.Origin + connector2.Origin) / 2 };
            _doc.AddElement(fi);
            var a = fi.MEPModel.ConnectorManager.Add(new DB.Connector(fi, connector1.Origin, connector1.CoordinateSystem.BasisZ.Negate()) { Radius = connector1.Radius });
            var b = fi.MEPModel.ConnectorManager.Add(new DB.Connector(fi, connector2.Origin, connector2.CoordinateSystem.BasisZ.Negate()) { Radius = connector2.Radius });
            connector1.ConnectTo(a); connector2.ConnectTo(b);
            return fi;
        }

        public DB.Group NewGroup(ICollection<DB.ElementId> elementIds) => _doc.AddElement(new DB.Group(elementIds));

        /// <summary>
        /// The view argument is ignored in this stub, which also creates no view-specific element.
        /// </summary>
        public DB.ReferencePlane NewReferencePlane(DB.XYZ bubbleEnd, DB.XYZ freeEnd, DB.XYZ cutVec, DB.View pView) =>
            _doc.AddElement(new DB.ReferencePlane { BubbleEnd = bubbleEnd, FreeEnd = freeEnd, Normal = (freeEnd - bubbleEnd).CrossProduct(cutVec).Normalize() });

        public DB.ReferencePlane NewReferencePlane2(DB.XYZ bubbleEnd, DB.XYZ freeEnd, DB.XYZ thirdPnt, DB.View pView) =>
            _doc.AddElement(new DB.ReferencePlane { BubbleEnd = bubbleEnd, FreeEnd = freeEnd, Normal = (freeEnd - bubbleEnd).CrossProduct(thirdPnt - bubbleEnd).Normalize() });

        public DB.FamilyInstance NewFamilyInstance(DB.XYZ location, DB.FamilySymbol symbol, DB.Structure.StructuralType structuralType) =>
            NewFamilyInstance(location, symbol, (DB.Level)null, structuralType);
    }

    public partial class Application
    {
        public DB.XYZ NewXYZ(double x, double y, double z) => new DB.XYZ(x, y, z);
    }
}

namespace Autodesk.Revit.ApplicationServices
{
    public partial class Application
    {
        public event EventHandler<DB.Events.DocumentChangedEventArgs> DocumentChanged;
        private Creation.Application _create;
        public Creation.Application Create => _create ?? (_create = new Creation.Application());
    }
}
