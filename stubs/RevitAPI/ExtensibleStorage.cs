// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB.ExtensibleStorage): schemas registered for the session, entities held in memory on elements.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Autodesk.Revit.DB.ExtensibleStorage
{
    public enum AccessLevel { Public = 1, Vendor = 2, Application = 3 }
    public enum ContainerType { Simple = 0, Array = 1, Map = 2 }

    public partial class Schema : IDisposable
    {
        // Revit keeps schemas for the whole session, not per document.
        private static readonly Dictionary<Guid, Schema> Registry = new Dictionary<Guid, Schema>();
        private readonly List<Field> _fields;

        internal Schema(SchemaBuilder b)
        {
            GUID = b.Guid; SchemaName = b.Name; VendorId = b.Vendor; ApplicationGUID = b.AppGuid; Documentation = b.Doc;
            ReadAccessLevel = b.Read; WriteAccessLevel = b.Write;
            _fields = b.Fields.Select(f => new Field(this, f)).ToList();
        }
        public Guid GUID { get; }
        public string SchemaName { get; }
        public string VendorId { get; }
        public Guid ApplicationGUID { get; }
        public string Documentation { get; }
        public AccessLevel ReadAccessLevel { get; }
        public AccessLevel WriteAccessLevel { get; }
        public Field GetField(string fieldName) => _fields.FirstOrDefault(f => f.FieldName == fieldName);
        /// <summary>
        /// This always grants access, unlike Revit, which compares the schema's read and write
        /// access levels with the vendor and application of the calling add-in.
        /// </summary>
        public bool ReadAccessGranted() => true;
        public bool WriteAccessGranted() => true;
        public void Dispose() { }

        public static Schema Lookup(Guid guid) { lock (Registry) return Registry.TryGetValue(guid, out var s) ? s : null; }
        public static IList<Schema> ListSchemas() { lock (Registry) return Registry.Values.ToList(); }
        internal static Schema Register(SchemaBuilder b)
        {
            lock (Registry)
            {
                if (Registry.TryGetValue(b.Guid, out var existing)) return existing;
                var s = new Schema(b);
                Registry[b.Guid] = s;
                return s;
            }
        }
        internal static void Erase(Schema s) { lock (Registry) Registry.Remove(s.GUID); }
    }

    public partial class SchemaBuilder : IDisposable
    {
        internal readonly Guid Guid;
        internal string Name, Vendor, Doc;
        internal Guid AppGuid;
        internal AccessLevel Read = AccessLevel.Public, Write = AccessLevel.Public;
        internal readonly List<FieldBuilder> Fields = new List<FieldBuilder>();

        public SchemaBuilder(Guid guid) { Guid = guid; }
        public SchemaBuilder SetSchemaName(string schemaName) { Name = schemaName; return this; }
        public SchemaBuilder SetVendorId(string vendorId) { Vendor = vendorId; return this; }
        public SchemaBuilder SetApplicationGUID(Guid applicationGUID) { AppGuid = applicationGUID; return this; }
        public SchemaBuilder SetDocumentation(string documentation) { Doc = documentation; return this; }
        public SchemaBuilder SetReadAccessLevel(AccessLevel readAccessLevel) { Read = readAccessLevel; return this; }
        public SchemaBuilder SetWriteAccessLevel(AccessLevel writeAccessLevel) { Write = writeAccessLevel; return this; }
        public FieldBuilder AddSimpleField(string fieldName, Type fieldType) => Add(new FieldBuilder(fieldName, ContainerType.Simple, null, fieldType));
        public FieldBuilder AddArrayField(string fieldName, Type fieldType) => Add(new FieldBuilder(fieldName, ContainerType.Array, null, fieldType));
        public FieldBuilder AddMapField(string fieldName, Type keyType, Type valueType) => Add(new FieldBuilder(fieldName, ContainerType.Map, keyType, valueType));
        private FieldBuilder Add(FieldBuilder f)
        {
            if (Fields.Any(x => x.Name == f.Name)) throw new Exceptions.ArgumentException("A field named " + f.Name + " already exists.");
            Fields.Add(f);
            return f;
        }
        /// <summary>Registers the schema; a GUID already registered in the session gives the schema in force.</summary>
        public Schema Finish()
        {
            if (string.IsNullOrEmpty(Name)) throw new Exceptions.InvalidOperationException("The schema has no name.");
            var noSpec = Fields.FirstOrDefault(f => (f.ValueType == typeof(double) || f.ValueType == typeof(XYZ)) && f.Spec == null);
            if (noSpec != null) throw new Exceptions.InvalidOperationException("Field " + noSpec.Name + " needs a spec.");
            return Schema.Register(this);
        }
        public void Dispose() { }
    }

    public partial class FieldBuilder
    {
        internal readonly string Name;
        internal readonly ContainerType Container;
        internal readonly Type KeyType, ValueType;
        internal ForgeTypeId Spec;
        internal string Doc;
        internal FieldBuilder(string name, ContainerType c, Type key, Type value) { Name = name; Container = c; KeyType = key; ValueType = value; }
        public FieldBuilder SetSpec(ForgeTypeId specTypeId) { Spec = specTypeId; return this; }
        public FieldBuilder SetDocumentation(string documentation) { Doc = documentation; return this; }
    }

    public partial class Field
    {
        internal Field(Schema schema, FieldBuilder b)
        {
            Schema = schema; FieldName = b.Name; ContainerType = b.Container; KeyType = b.KeyType; ValueType = b.ValueType; Spec = b.Spec; Documentation = b.Doc;
        }
        public Schema Schema { get; }
        public string FieldName { get; }
        public ContainerType ContainerType { get; }
        public Type KeyType { get; }
        public Type ValueType { get; }
        public string Documentation { get; }
        internal ForgeTypeId Spec;
        public ForgeTypeId GetSpecTypeId() => Spec ?? new ForgeTypeId();
    }

    /// <summary>
    /// The values of one schema's fields. Double and XYZ values are held in internal units; the
    /// overloads with a unit convert on the way in and out, as Revit does.
    /// </summary>
    public partial class Entity : IDisposable
    {
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>();
        public Entity() { }
        public Entity(Schema schema) { Schema = schema ?? throw new Exceptions.ArgumentNullException("schema"); }
        public Entity(Guid schemaGUID) : this(Schema.Lookup(schemaGUID)) { }
        public Schema Schema { get; }
        public Guid SchemaGUID => Schema?.GUID ?? Guid.Empty;
        public bool IsValid() => Schema != null;
        /// <summary>
        /// This always grants access, whatever the schema's access levels, where Revit checks them
        /// against the calling add-in.
        /// </summary>
        public bool ReadAccessGranted() => true;
        public bool WriteAccessGranted() => true;
        public void Dispose() { }

        internal Entity Copy()
        {
            var e = new Entity(Schema);
            foreach (var kv in _values) e._values[kv.Key] = CopyValue(kv.Value);
            return e;
        }
        private static object CopyValue(object v)
        {
            if (v is IDictionary d) { var c = (IDictionary)Activator.CreateInstance(v.GetType()); foreach (DictionaryEntry kv in d) c[kv.Key] = kv.Value; return c; }
            if (v is IList l) { var c = (IList)Activator.CreateInstance(v.GetType()); foreach (var x in l) c.Add(x); return c; }
            return v;
        }

        private Field FieldOf(string name)
        {
            if (!IsValid()) throw new Exceptions.InvalidOperationException("The entity is not valid.");
            return Schema.GetField(name) ?? throw new Exceptions.ArgumentException("The field " + name + " is not in schema " + Schema.SchemaName + ".");
        }
        private Field Check(Field f)
        {
            if (f == null) throw new Exceptions.ArgumentNullException("field");
            if (!IsValid() || f.Schema.GUID != Schema.GUID) throw new Exceptions.ArgumentException("The field does not belong to this entity's schema.");
            return f;
        }

        public T Get<T>(string fieldName) => Get<T>(FieldOf(fieldName));
        public T Get<T>(string fieldName, ForgeTypeId unitTypeId) => Get<T>(FieldOf(fieldName), unitTypeId);
        public T Get<T>(Field field)
        {
            Check(field);
            if (_values.TryGetValue(field.FieldName, out var v)) return (T)CopyValue(v);
            return (T)DefaultOf(field, typeof(T));
        }
        /// <summary>
        /// The unit is used only to convert the value and is never checked against the field's
        /// spec, whereas Revit rejects a unit that does not suit the spec.
        /// </summary>
        public T Get<T>(Field field, ForgeTypeId unitTypeId) => (T)FromInternal(Get<T>(field), unitTypeId);

        public void Set<T>(string fieldName, T value) => Set(FieldOf(fieldName), value);
        public void Set<T>(string fieldName, T value, ForgeTypeId unitTypeId) => Set(FieldOf(fieldName), value, unitTypeId);
        public void Set<T>(Field field, T value)
        {
            Check(field);
            var expected = field.ContainerType == ContainerType.Simple ? field.ValueType
                : field.ContainerType == ContainerType.Array ? typeof(IList<>).MakeGenericType(field.ValueType)
                : typeof(IDictionary<,>).MakeGenericType(field.KeyType, field.ValueType);
            if (typeof(T) != expected) throw new Exceptions.ArgumentException("The type " + typeof(T).Name + " does not match field " + field.FieldName + ".");
            if (value == null) throw new Exceptions.ArgumentNullException("value");
            _values[field.FieldName] = CopyValue(value);
        }
        public void Set<T>(Field field, T value, ForgeTypeId unitTypeId) => Set(field, (T)ToInternal(value, unitTypeId));

        private static object ToInternal(object v, ForgeTypeId unit) =>
            v is double d ? UnitUtils.ConvertToInternalUnits(d, unit)
            : v is XYZ p ? new XYZ(UnitUtils.ConvertToInternalUnits(p.X, unit), UnitUtils.ConvertToInternalUnits(p.Y, unit), UnitUtils.ConvertToInternalUnits(p.Z, unit))
            : v;
        private static object FromInternal(object v, ForgeTypeId unit) =>
            v is double d ? UnitUtils.ConvertFromInternalUnits(d, unit)
            : v is XYZ p ? new XYZ(UnitUtils.ConvertFromInternalUnits(p.X, unit), UnitUtils.ConvertFromInternalUnits(p.Y, unit), UnitUtils.ConvertFromInternalUnits(p.Z, unit))
            : v;

        private static object DefaultOf(Field f, Type t)
        {
            if (f.ContainerType == ContainerType.Array) return Activator.CreateInstance(typeof(List<>).MakeGenericType(f.ValueType));
            if (f.ContainerType == ContainerType.Map) return Activator.CreateInstance(typeof(Dictionary<,>).MakeGenericType(f.KeyType, f.ValueType));
            if (t == typeof(string)) return string.Empty;
            if (t == typeof(ElementId)) return ElementId.InvalidElementId;
            if (t == typeof(XYZ)) return XYZ.Zero;
            return t.IsValueType ? Activator.CreateInstance(t) : null;
        }
    }

    /// <summary>Passes the elements that hold an entity of the given schema.</summary>
    public partial class ExtensibleStorageFilter : ElementFilter
    {
        private readonly Guid _schemaGuid;
        public ExtensibleStorageFilter(Guid schemaGuid) { _schemaGuid = schemaGuid; }
        public override bool PassesFilter(Element element) => element.GetEntitySchemaGuids().Contains(_schemaGuid);
    }
}
