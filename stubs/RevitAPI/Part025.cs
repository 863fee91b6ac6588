// Part of the Revit stand-in (RevitAPI.dll): members 025 (Gravity.API.Parameter.Tools) calls — shared
// parameter files, family parameters added through the FamilyManager, connector elements of families.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Autodesk.Revit.DB
{
    public static partial class GroupTypeId
    {
        public static ForgeTypeId General => new ForgeTypeId("autodesk.parameter.group:general-1.0.0");
        public static ForgeTypeId Graphics => new ForgeTypeId("autodesk.parameter.group:graphics-1.0.0");
        public static ForgeTypeId IdentityData => new ForgeTypeId("autodesk.parameter.group:identityData-1.0.0");
        public static ForgeTypeId Ifc => new ForgeTypeId("autodesk.parameter.group:ifcParameters-1.0.0");
        public static ForgeTypeId Text => new ForgeTypeId("autodesk.parameter.group:text-1.0.0");
        public static ForgeTypeId Visibility => new ForgeTypeId("autodesk.parameter.group:visibility-1.0.0");
        public static ForgeTypeId Constraints => new ForgeTypeId("autodesk.parameter.group:constraints-1.0.0");
        public static ForgeTypeId Geometry => new ForgeTypeId("autodesk.parameter.group:geometry-1.0.0");
        public static ForgeTypeId Data => new ForgeTypeId("autodesk.parameter.group:data-1.0.0");
    }

    public static partial class SpecTypeId
    {
        public static partial class Int { public static ForgeTypeId Integer => new ForgeTypeId("autodesk.spec:int64-2.0.0"); }
        public static partial class Boolean { public static ForgeTypeId YesNo => new ForgeTypeId("autodesk.spec:bool-1.0.0"); }
        public static partial class String { public static ForgeTypeId Text => new ForgeTypeId("autodesk.spec:string-2.0.0"); }
    }

    public partial class ExternalDefinition : Definition
    {
        public ExternalDefinition(string name, Guid guid, ForgeTypeId dataType, string description = "") : base(name)
        { GUID = guid; DataType = dataType; Description = description ?? string.Empty; }
        public Guid GUID { get; }
        public string Description { get; }
        public bool Visible { get; set; } = true;
        public ForgeTypeId DataType { get; }
        public ForgeTypeId GetDataType() => DataType;
        public DefinitionGroup OwnerGroup { get; internal set; }
    }

    public partial class Definitions : APIObject, IEnumerable<Definition>
    {
        internal readonly List<Definition> Items = new List<Definition>();
        public int Size => Items.Count;
        public Definition this[string name] => Items.FirstOrDefault(d => d.Name == name);
        public bool Contains(Definition definition) => Items.Contains(definition);
        public IEnumerator<Definition> GetEnumerator() => Items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public partial class DefinitionGroup : APIObject
    {
        public DefinitionGroup(string name) { Name = name; }
        public string Name { get; }
        public Definitions Definitions { get; } = new Definitions();
    }

    public partial class DefinitionGroups : APIObject, IEnumerable<DefinitionGroup>
    {
        internal readonly List<DefinitionGroup> Items = new List<DefinitionGroup>();
        public int Size => Items.Count;
        public DefinitionGroup this[string name] => Items.FirstOrDefault(g => g.Name == name);
        public DefinitionGroup Create(string name) { var g = new DefinitionGroup(name); Items.Add(g); return g; }
        public IEnumerator<DefinitionGroup> GetEnumerator() => Items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>A shared parameter file as Revit reads it: its GROUP and PARAM lines (tab separated).</summary>
    public partial class DefinitionFile : APIObject
    {
        public DefinitionFile(string filename) { Filename = filename; }
        public string Filename { get; }
        public DefinitionGroups Groups { get; } = new DefinitionGroups();

        internal static DefinitionFile Read(string filename)
        {
            var file = new DefinitionFile(filename);
            var groupIds = new Dictionary<string, DefinitionGroup>();
            bool meta = false;
            foreach (var line in File.ReadAllLines(filename))
            {
                var f = line.Split('\t');
                if (f[0] == "META") meta = true;
                else if (f[0] == "GROUP" && f.Length >= 3) groupIds[f[1]] = file.Groups.Create(f[2]);
                else if (f[0] == "PARAM" && f.Length >= 6)
                {
                    if (!Guid.TryParse(f[1], out var guid) || !groupIds.TryGetValue(f[5], out var g)) return null;
                    var d = new ExternalDefinition(f[2], guid, new ForgeTypeId(f[3]), f.Length > 7 ? f[7] : "") { OwnerGroup = g, Visible = f.Length <= 6 || f[6] != "0" };
                    g.Definitions.Items.Add(d);
                }
            }
            return meta ? file : null;
        }
    }

    public partial class FamilyParameter
    {
        private static long _nextId = 900000;
        public ElementId Id { get; internal set; } = ElementId.InvalidElementId;
        /// <summary>From the parameter's data type: integers and yes/no, text, element ids, else doubles.</summary>
        public StorageType StorageType
        {
            get
            {
                var t = GetDataType()?.TypeId ?? string.Empty;
                if (t == SpecTypeId.Int.Integer.TypeId || t == SpecTypeId.Boolean.YesNo.TypeId) return StorageType.Integer;
                if (t == SpecTypeId.String.Text.TypeId || t.StartsWith("TEXT") || t.StartsWith("URL")) return StorageType.String;
                if (t.StartsWith("autodesk.revit.category.family") || t.StartsWith("MATERIAL")) return StorageType.ElementId;
                return t.Length == 0 ? StorageType.None : StorageType.Double;
            }
        }
        internal void GiveId() { if (Id == ElementId.InvalidElementId) Id = new ElementId(_nextId++); }
        public bool IsInstance { get; set; }
        public bool IsShared => getParameter().IsShared;
        public Guid GUID { get; set; }
        public string Description { get; set; }
        public ForgeTypeId GetDataType() => Definition.GetDataType();
    }

    public partial class Definition
    {
        private ForgeTypeId _dataType = new ForgeTypeId();
        public ForgeTypeId GetDataType() => this is ExternalDefinition e ? e.DataType : _dataType;
        internal void SetDataType(ForgeTypeId dataType) => _dataType = dataType ?? new ForgeTypeId();
    }

    public partial class FamilyParameterSet
    {
        internal bool RemoveItem(FamilyParameter p) => Items.Remove(p);
    }

    public partial class FamilyType : APIObject
    {
        internal readonly Dictionary<FamilyParameter, object> Values = new Dictionary<FamilyParameter, object>();
        public string Name { get; set; } = string.Empty;
        public bool HasValue(FamilyParameter familyParameter) => Values.ContainsKey(familyParameter) && Values[familyParameter] != null;
        public double? AsDouble(FamilyParameter familyParameter) => Values.TryGetValue(familyParameter, out var v) && v is double d ? d : (double?)null;
        public int? AsInteger(FamilyParameter familyParameter) => Values.TryGetValue(familyParameter, out var v) && v is int i ? i : (int?)null;
        public string AsString(FamilyParameter familyParameter) => Values.TryGetValue(familyParameter, out var v) ? v as string : null;
        public ElementId AsElementId(FamilyParameter familyParameter) => Values.TryGetValue(familyParameter, out var v) ? v as ElementId : null;
        public string AsValueString(FamilyParameter familyParameter) => Values.TryGetValue(familyParameter, out var v) ? v?.ToString() : null;
    }

    public partial class FamilyManager
    {
        /// <summary>The type the values are read from and set on; null when the family has no type.</summary>
        public FamilyType CurrentType { get; set; } = new FamilyType();

        public FamilyParameter get_Parameter(string name) => Parameters.Cast<FamilyParameter>().FirstOrDefault(p => p.Definition.Name == name);
        public FamilyParameter Parameter(string name) => get_Parameter(name);
        public FamilyParameter get_Parameter(BuiltInParameter parameterId) => Parameters.Cast<FamilyParameter>().FirstOrDefault(p => p.Id.Value == (long)parameterId);
        public FamilyParameter Parameter(BuiltInParameter parameterId) => get_Parameter(parameterId);
        public IList<FamilyParameter> GetParameters() => Parameters.Cast<FamilyParameter>().ToList();

        private FamilyParameter Add(FamilyParameter p)
        {
            if (get_Parameter(p.Definition.Name) != null) throw new Exceptions.InvalidOperationException("The parameter name " + p.Definition.Name + " is already in use.");
            p.GiveId();
            Parameters.Append(p);
            return p;
        }
        public FamilyParameter AddParameter(string parameterName, ForgeTypeId groupTypeId, ForgeTypeId specTypeId, bool isInstance)
        {
            if (string.IsNullOrEmpty(parameterName)) throw new Exceptions.ArgumentException("parameterName");
            var p = new FamilyParameter(parameterName) { IsInstance = isInstance };
            p.Definition.GroupTypeId = groupTypeId ?? new ForgeTypeId();
            p.Definition.SetDataType(specTypeId);
            return Add(p);
        }
        public FamilyParameter AddParameter(ExternalDefinition familyDefinition, ForgeTypeId groupTypeId, bool isInstance)
        {
            var p = new FamilyParameter(familyDefinition.Name, true) { IsInstance = isInstance, GUID = familyDefinition.GUID };
            p.Definition.GroupTypeId = groupTypeId ?? new ForgeTypeId();
            p.Definition.SetDataType(familyDefinition.GetDataType());
            return Add(p);
        }
        public void RemoveParameter(FamilyParameter familyParameter) => Parameters.RemoveItem(familyParameter);
        public void SetFormula(FamilyParameter familyParameter, string formula)
        {
            // The stub stores any formula text without checking it, unlike Revit, which throws an
            // ArgumentException for a formula it cannot parse.
            if (!familyParameter.CanAssignFormula) throw new Exceptions.InvalidOperationException("The parameter cannot have a formula.");
            familyParameter.Formula = formula;
        }
        public void SetDescription(FamilyParameter familyParameter, string description) => familyParameter.Description = description;
        /// <summary>
        /// The four Set overloads store the value in CurrentType whatever the parameter's storage
        /// type and whether or not it has a formula, unlike Revit, which throws when the value's
        /// type does not match the parameter's storage type or when a formula drives the value.
        /// </summary>
        public void Set(FamilyParameter familyParameter, double value) => CurrentType.Values[familyParameter] = value;
        public void Set(FamilyParameter familyParameter, int value) => CurrentType.Values[familyParameter] = value;
        public void Set(FamilyParameter familyParameter, string value) => CurrentType.Values[familyParameter] = value;
        public void Set(FamilyParameter familyParameter, ElementId value) => CurrentType.Values[familyParameter] = value;
    }

    /// <summary>A connector placed in a family document.</summary>
    public partial class ConnectorElement : Element
    {
        public XYZ Origin { get; set; } = XYZ.Zero;
        public Domain Domain { get; set; } = Domain.DomainPiping;
        public ConnectorProfileType Shape { get; set; } = ConnectorProfileType.Round;
        public double Radius { get; set; }
    }

    /// <summary>A definition of the document (family or project parameter, or built-in).</summary>
    public partial class InternalDefinition : Definition
    {
        public InternalDefinition(string name, BuiltInParameter builtInParameter = BuiltInParameter.INVALID) : base(name) { BuiltInParameter = builtInParameter; }
    }

    public partial class Definition
    {
        /// <summary>
        /// Revit documents this on InternalDefinition; it stands on Definition here because the stand-in's
        /// ParameterElement.GetDefinition gives a Definition.
        /// </summary>
        public BuiltInParameter BuiltInParameter { get; protected set; } = BuiltInParameter.INVALID;
    }

    public partial class ElementSetIterator : APIObject, IEnumerator
    {
        private readonly IEnumerator _inner;
        internal ElementSetIterator(IEnumerator inner) { _inner = inner; }
        public object Current => _inner.Current;
        public bool MoveNext() => _inner.MoveNext();
        public void Reset() => _inner.Reset();
    }

    public partial class ElementSet
    {
        public ElementSetIterator ForwardIterator() => new ElementSetIterator(Items.GetEnumerator());
    }

    public abstract partial class Binding : APIObject { }
    public partial class InstanceBinding : Binding { }
    public partial class TypeBinding : Binding { }

    public partial class DefinitionBindingMapIterator : APIObject
    {
        private readonly IEnumerator<KeyValuePair<Definition, Binding>> _inner;
        internal DefinitionBindingMapIterator(IEnumerable<KeyValuePair<Definition, Binding>> items) { _inner = items.ToList().GetEnumerator(); }
        public bool MoveNext() => _inner.MoveNext();
        public Definition Key => _inner.Current.Key;
        public object Current => _inner.Current.Value;
        public void Reset() => _inner.Reset();
    }

    /// <summary>The project's parameter bindings: definitions and the categories they bind to.</summary>
    public partial class BindingMap : APIObject
    {
        private readonly Dictionary<Definition, Binding> _map = new Dictionary<Definition, Binding>();
        public int Size => _map.Count;
        public bool Insert(Definition key, Binding item) { if (_map.ContainsKey(key)) return false; _map[key] = item; return true; }
        public bool Contains(Definition key) => _map.ContainsKey(key);
        public bool Remove(Definition key) => _map.Remove(key);
        public DefinitionBindingMapIterator ForwardIterator() => new DefinitionBindingMapIterator(_map);
    }

    public partial class Document
    {
        private BindingMap _bindings;
        public BindingMap ParameterBindings => _bindings ?? (_bindings = new BindingMap());
        private Family _ownerFamily;
        /// <summary>The family a family document defines (named after its title); null for a project.</summary>
        public Family OwnerFamily => !IsFamilyDocument ? null : _ownerFamily ?? (_ownerFamily = new Family { Name = System.IO.Path.GetFileNameWithoutExtension(Title), Document = this });
        /// <summary>Saving writes nothing here; the document stays as it is.</summary>
        public void Save() { IsModified = false; }
    }

    public partial class Family
    {
        public ElementId FamilyCategoryId => FamilyCategory?.Id ?? ElementId.InvalidElementId;
    }

    public partial class Parameter
    {
        /// <summary>The unit the parameter's value shows in; feet where nothing else was set.</summary>
        public ForgeTypeId DisplayUnit { get; set; } = UnitTypeId.Feet;
        /// <summary>
        /// This gives DisplayUnit for any parameter, including text, integer and yes/no parameters,
        /// unlike Revit, which throws for a parameter whose value has no unit.
        /// </summary>
        public ForgeTypeId GetUnitTypeId() => DisplayUnit;
    }

    public abstract partial class ParameterValue : APIObject { }
    public partial class DoubleParameterValue : ParameterValue
    {
        public DoubleParameterValue(double value) { Value = value; }
        public double Value { get; set; }
    }

    public partial class MEPFamilyConnectorInfo
    {
        /// <summary>Connector parameter values (diameter, radius ...) by parameter id.</summary>
        public Dictionary<ElementId, ParameterValue> Values { get; } = new Dictionary<ElementId, ParameterValue>();
        public ParameterValue GetConnectorParameterValue(ElementId connectorParameterId) =>
            Values.TryGetValue(connectorParameterId, out var v) ? v : null;
    }

    public enum Domain { DomainUndefined = 0, DomainHvac = 1, DomainElectrical = 2, DomainPiping = 3, DomainCableTrayConduit = 4 }
}

namespace Autodesk.Revit.ApplicationServices
{
    public partial class Application
    {
        public string SharedParametersFilename { get; set; } = string.Empty;
        /// <summary>The shared parameter file SharedParametersFilename names; null where it is not one.</summary>
        public DB.DefinitionFile OpenSharedParameterFile()
        {
            if (string.IsNullOrEmpty(SharedParametersFilename) || !File.Exists(SharedParametersFilename)) return null;
            return DB.DefinitionFile.Read(SharedParametersFilename);
        }
    }
}
