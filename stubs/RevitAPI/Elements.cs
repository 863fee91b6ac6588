// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): elements, ids, parameters and the in-memory document.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB.ExtensibleStorage;

namespace Autodesk.Revit.DB
{
    public partial class ElementId : IComparable<ElementId>, IEquatable<ElementId>
    {
        public ElementId(long id) { Value = id; }
        public ElementId(int id) { Value = id; }
        public ElementId(BuiltInCategory id) { Value = (long)id; }
        public ElementId(BuiltInParameter id) { Value = (long)id; }
        public long Value { get; }
        public static ElementId InvalidElementId => new ElementId(-1L);
        public int Compare(ElementId other) => Value.CompareTo(other.Value);
        public int CompareTo(ElementId other) => Value.CompareTo(other.Value);
        public bool Equals(ElementId other) => !(other is null) && other.Value == Value;
        public override bool Equals(object obj) => Equals(obj as ElementId);
        public override int GetHashCode() => Value.GetHashCode();
        public override string ToString() => Value.ToString();
        public static bool operator ==(ElementId a, ElementId b) => a is null ? b is null : a.Equals(b);
        public static bool operator !=(ElementId a, ElementId b) => !(a == b);
        public static bool operator <(ElementId a, ElementId b) => a.Value < b.Value;
        public static bool operator >(ElementId a, ElementId b) => a.Value > b.Value;
    }

    public partial class Category : APIObject
    {
        /// <summary>
        /// The name is the enum name without its OST_ prefix, not the display name Revit gives the
        /// category.
        /// </summary>
        public Category(BuiltInCategory bic, string name = null) { Id = new ElementId(bic); BuiltInCategory = bic; Name = name ?? bic.ToString().Replace("OST_", ""); }
        public ElementId Id { get; }
        public string Name { get; set; }
        public BuiltInCategory BuiltInCategory { get; }
        /// <summary>
        /// The document is ignored and a new Category is built for any value passed.
        /// </summary>
        public static Category GetCategory(Document document, BuiltInCategory categoryId) => new Category(categoryId);
    }

    public partial class Definition : APIObject
    {
        public Definition(string name) { Name = name; }
        public string Name { get; }
    }

    /// <summary>A parameter holds the value set on it; AsValueString gives it as plain text.</summary>
    public partial class Parameter : APIObject
    {
        private object _value;
        public Parameter(string name, object value) : this(name, BuiltInParameter.INVALID, value) { }
        public Parameter(BuiltInParameter bip, object value) : this(bip.ToString(), bip, value) { }
        private Parameter(string name, BuiltInParameter bip, object value)
        {
            Definition = new Definition(name); Id = new ElementId(bip); _value = value;
            StorageType = value is double ? StorageType.Double : value is int || value is bool ? StorageType.Integer
                : value is ElementId ? StorageType.ElementId : value is string ? StorageType.String : StorageType.None;
        }
        public Definition Definition { get; }
        public ElementId Id { get; }
        public StorageType StorageType { get; }
        public bool HasValue => _value != null;
        /// <summary>
        /// Always false here; in Revit some parameters are read-only and cannot be set.
        /// </summary>
        public override bool IsReadOnly => false;
        public double AsDouble() => _value is double d ? d : 0.0;
        public int AsInteger() => _value is int i ? i : _value is bool b ? (b ? 1 : 0) : 0;
        public string AsString() => _value as string;
        public ElementId AsElementId() => _value as ElementId ?? ElementId.InvalidElementId;
        /// <summary>
        /// The stored value's ToString, with no unit conversion or formatting as Revit applies.
        /// </summary>
        public string AsValueString() => _value?.ToString();
        /// <summary>
        /// Each Set overload stores its value and returns true whatever the StorageType; in Revit a
        /// Set whose type does not match the parameter's storage fails.
        /// </summary>
        public bool Set(double value) { _value = value; return true; }
        public bool Set(int value) { _value = value; return true; }
        public bool Set(string value) { _value = value; return true; }
        public bool Set(ElementId value) { _value = value; return true; }
    }

    public partial class ParameterSet : APIObjectList<Parameter> { }

    public partial class Element : IDisposable
    {
        private readonly List<Parameter> _parameters = new List<Parameter>();
        private readonly Dictionary<Guid, Entity> _entities = new Dictionary<Guid, Entity>();

        public Element() { }
        public ElementId Id { get; internal set; } = ElementId.InvalidElementId;
        public Document Document { get; internal set; }
        public string UniqueId { get; internal set; } = string.Empty;
        public virtual string Name { get; set; } = string.Empty;
        public Category Category { get; set; }
        /// <summary>Where the element stands; moving or rotating it carries the element (transform, connectors) along.</summary>
        public Location Location { get => _location; set { _location = value; if (value != null) value.Owner = this; } }
        private Location _location;
        public ElementId LevelId { get; set; } = ElementId.InvalidElementId;
        /// <summary>Id of the element's type (FamilySymbol, PipeType ...).</summary>
        public ElementId TypeId { get; set; } = ElementId.InvalidElementId;
        public void Dispose() { }
        public ElementId GetTypeId() => TypeId;

        /// <summary>Adds a parameter to the element (what Revit's family and type definitions give).</summary>
        public Parameter AddParameter(Parameter p) { p.Element = this; _parameters.Add(p); return p; }
        public ParameterSet Parameters { get { var s = new ParameterSet(); foreach (var p in _parameters) s.Append(p); return s; } }
        public Parameter LookupParameter(string name) => _parameters.FirstOrDefault(p => p.Definition.Name == name);
        public IList<Parameter> GetParameters(string name) => _parameters.Where(p => p.Definition.Name == name).ToList();
        public Parameter Parameter(BuiltInParameter parameterId) => _parameters.FirstOrDefault(p => p.Id.Value == (long)parameterId);
        public Parameter get_Parameter(BuiltInParameter parameterId) => Parameter(parameterId);

        /// <summary>Geometry Revit would compute; here it holds what a test or host sets.</summary>
        public GeometryElement GeometryElement { get; set; }
        /// <summary>
        /// The options are ignored: the same GeometryElement comes back for any Options.
        /// </summary>
        public GeometryElement Geometry(Options options) => GeometryElement;
        public GeometryElement get_Geometry(Options options) => GeometryElement;
        /// <summary>The face or edge of this element's geometry (directly or on a solid) that the reference names.</summary>
        public virtual GeometryObject GetGeometryObjectFromReference(Reference reference) =>
            GeometryElement?.Objects.SelectMany(o => o is Solid s ? s.Faces.Cast<GeometryObject>() : new[] { o })
                .FirstOrDefault(g => reference != null && ((g as Face)?.Reference == reference || (g as Edge)?.Reference == reference));

        // Extensible storage: one entity per schema, held in memory.
        public Entity GetEntity(Schema schema)
        {
            if (schema == null) throw new Exceptions.ArgumentNullException("schema");
            return _entities.TryGetValue(schema.GUID, out var e) ? e.Copy() : new Entity();
        }
        public void SetEntity(Entity entity)
        {
            if (entity == null || !entity.IsValid()) throw new Exceptions.ArgumentException("The entity is not valid.");
            _entities[entity.SchemaGUID] = entity.Copy();
        }
        public bool DeleteEntity(Schema schema) => schema != null && _entities.Remove(schema.GUID);
        public IList<Guid> GetEntitySchemaGuids() => _entities.Keys.ToList();
    }

    public partial class ElementType : Element
    {
        public string FamilyName { get; set; } = string.Empty;
    }

    public partial class Family : Element
    {
        public Category FamilyCategory { get; set; }
        /// <summary>The connectors the family defines (origin and outward direction in family coordinates), as a test sets them; each new instance gets them placed through its transform.</summary>
        public List<Connector> ConnectorTemplates { get; } = new List<Connector>();
    }

    public partial class FamilySymbol : ElementType
    {
        public Family Family { get; set; }
        public bool IsActive { get; set; }
        public void Activate() { IsActive = true; }
    }

    public partial class Instance : Element
    {
        public Transform Transform { get; set; } = Transform.Identity;
        public Transform GetTransform() => Transform;
    }

    public partial class FamilyInstance : Instance
    {
        public FamilySymbol Symbol { get; set; }
        public MEPModel MEPModel { get; set; }
    }

    public partial class Level : Element
    {
        public double Elevation { get; set; }
    }

    public partial class DataStorage : Element
    {
        public static DataStorage Create(Document document) => document.AddElement(new DataStorage());
    }

    public abstract partial class Location : APIObject { }
    public partial class LocationPoint : Location
    {
        public XYZ Point { get; set; }
        public double Rotation { get; set; }
    }
    public partial class LocationCurve : Location
    {
        private Curve _curve;
        /// <summary>Setting the curve of a pipe or duct moves its end connectors with it, as Revit does.</summary>
        public Curve Curve { get => _curve; set { var old = _curve; _curve = value; CarryEnds(old); } }
    }

    public partial class ElementSet : APIObjectList<Element>
    {
        public bool Insert(Element e) { if (Items.Contains(e)) return false; Items.Add(e); return true; }
    }
    public partial class CategorySet : APIObjectList<Category>
    {
        /// <summary>
        /// Adds the category even when it is already in the set, and always returns true; Revit's
        /// CategorySet.Insert gives false for a category already present.
        /// </summary>
        public bool Insert(Category c) { Items.Add(c); return true; }
    }

    /// <summary>What the user picked or Revit computed: an element, and the point picked on it.</summary>
    public partial class Reference : APIObject
    {
        public Reference(Element element) { ElementId = element?.Id ?? ElementId.InvalidElementId; }
        public ElementId ElementId { get; set; }
        public XYZ GlobalPoint { get; set; }
        /// <summary>
        /// Gives only the element id as text and ignores the document; Revit's stable
        /// representation is a different string.
        /// </summary>
        public string ConvertToStableRepresentation(Document document) => ElementId.Value.ToString();
    }

    /// <summary>Revit's element filters, run against the document's in-memory elements.</summary>
    public abstract partial class ElementFilter : APIObject
    {
        public abstract bool PassesFilter(Element element);
        public bool PassesFilter(Document document, ElementId id) => PassesFilter(document.GetElement(id));
    }

    public partial class ElementClassFilter : ElementFilter
    {
        private readonly Type _type;
        public ElementClassFilter(Type type) { _type = type; }
        public override bool PassesFilter(Element element) => _type.IsInstanceOfType(element) != _inverted;
    }

    public partial class ElementCategoryFilter : ElementFilter
    {
        private readonly long _cat;
        public ElementCategoryFilter(BuiltInCategory category) { _cat = (long)category; }
        public ElementCategoryFilter(ElementId categoryId) { _cat = categoryId.Value; }
        public override bool PassesFilter(Element element) => element.Category != null && element.Category.Id.Value == _cat;
    }

    public partial class ElementIsElementTypeFilter : ElementFilter
    {
        private readonly bool _inverted;
        public ElementIsElementTypeFilter() : this(false) { }
        public ElementIsElementTypeFilter(bool inverted) { _inverted = inverted; }
        public override bool PassesFilter(Element element) => (element is ElementType) != _inverted;
    }

    public partial class FilteredElementCollector : IEnumerable<Element>, IDisposable
    {
        private IEnumerable<Element> _elements;
        public FilteredElementCollector(Document document) { _elements = document.Elements; }
        /// <summary>
        /// The view id is ignored, so the collector spans every element of the document, not just
        /// those in the view.
        /// </summary>
        public FilteredElementCollector(Document document, ElementId viewId) : this(document) { }
        public FilteredElementCollector(Document document, ICollection<ElementId> elementIds)
        { _elements = elementIds.Select(document.GetElement).Where(e => e != null).ToList(); }
        public FilteredElementCollector WherePasses(ElementFilter filter) { var l = _elements; _elements = l.Where(filter.PassesFilter); return this; }
        public FilteredElementCollector OfClass(Type type) => WherePasses(new ElementClassFilter(type));
        public FilteredElementCollector OfCategory(BuiltInCategory category) => WherePasses(new ElementCategoryFilter(category));
        public FilteredElementCollector WhereElementIsElementType() => WherePasses(new ElementIsElementTypeFilter(false));
        public FilteredElementCollector WhereElementIsNotElementType() => WherePasses(new ElementIsElementTypeFilter(true));
        public IList<Element> ToElements() => _elements.ToList();
        public ICollection<ElementId> ToElementIds() => _elements.Select(e => e.Id).ToList();
        public Element FirstElement() => _elements.FirstOrDefault();
        public int GetElementCount() => _elements.Count();
        public IEnumerator<Element> GetEnumerator() => _elements.ToList().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
        public void Dispose() { }
    }

    public partial class Transaction : IDisposable
    {
        private TransactionStatus _status = TransactionStatus.Uninitialized;
        public Transaction(Document document) { Document = document; }
        public Transaction(Document document, string name) : this(document) { Name = name; }
        public Document Document { get; }
        public string Name { get; private set; }
        public TransactionStatus Start() { _status = TransactionStatus.Started; return _status; }
        public TransactionStatus Start(string name) { Name = name; return Start(); }
        public TransactionStatus Commit() { _status = TransactionStatus.Committed; return _status; }
        /// <summary>
        /// RollBack undoes nothing done since Start, and none of these calls checks the current
        /// status; in Revit a rolled-back transaction discards its changes.
        /// </summary>
        public TransactionStatus RollBack() { _status = TransactionStatus.RolledBack; return _status; }
        public void Dispose() { if (_status == TransactionStatus.Started) _status = TransactionStatus.RolledBack; }
    }

    /// <summary>
    /// An in-memory document: the elements a test or host adds, found by id or unique id. Nothing of
    /// Revit's regeneration is rebuilt.
    /// </summary>
    public partial class Document : IDisposable
    {
        private readonly List<Element> _elements = new List<Element>();
        private long _nextId = 100000;

        public Document() : this(new ApplicationServices.Application()) { }
        public Document(ApplicationServices.Application application) { Application = application; }
        public ApplicationServices.Application Application { get; }
        public string Title { get; set; } = "Project1";
        public bool IsReadOnly { get; set; }
        public bool IsFamilyDocument { get; set; }
        public View ActiveView { get; set; }
        public IEnumerable<Element> Elements => _elements;
        public void Dispose() { }

        /// <summary>Adds an element to the document, giving it an id and a unique id.</summary>
        public T AddElement<T>(T element) where T : Element
        {
            element.Id = new ElementId(_nextId++);
            element.Document = this;
            element.UniqueId = Guid.NewGuid().ToString() + "-" + element.Id.Value.ToString("x8");
            _elements.Add(element);
            return element;
        }
        public Element GetElement(ElementId id) => id == null ? null : _elements.FirstOrDefault(e => e.Id == id);
        public Element GetElement(string uniqueId) => _elements.FirstOrDefault(e => e.UniqueId == uniqueId);
        public Element GetElement(Reference reference) => GetElement(reference?.ElementId);

        /// <summary>Erases the schema's entities from every element of this document, then the schema itself.</summary>
        public void EraseSchemaAndAllEntities(Schema schema)
        {
            if (schema == null) throw new Exceptions.ArgumentNullException("schema");
            foreach (var e in _elements) e.DeleteEntity(schema);
            Schema.Erase(schema);
        }

        private readonly Units _units = new Units();
        /// <summary>A copy of the document's units, as in Revit; SetUnits stores changes.</summary>
        public Units GetUnits() { var u = new Units(); foreach (var kv in _units.Options) u.Options[kv.Key] = kv.Value; return u; }
        public void SetUnits(Units units) { foreach (var kv in units.Options) _units.Options[kv.Key] = kv.Value; }
    }
}
