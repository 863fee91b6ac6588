// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB, .Plumbing, .Mechanical): connectors, MEP curves and fittings, holding the values set on them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Autodesk.Revit.DB
{
    /// <summary>A connector at an origin, facing along its coordinate system's Z axis; ConnectTo links two.</summary>
    public partial class Connector : APIObject
    {
        public Connector(Element owner, XYZ origin, XYZ basisZ, ConnectorType type = ConnectorType.End)
        {
            Owner = owner; ConnectorType = type;
            CoordinateSystem = Transform.Identity;
            SetFrame(origin, basisZ);
        }
        /// <summary>Places the connector at the origin, facing along basisZ.</summary>
        internal void SetFrame(XYZ origin, XYZ basisZ)
        {
            var z = basisZ.Normalize();
            var x = (Math.Abs(z.Z) < 0.9 ? XYZ.BasisZ : XYZ.BasisX).CrossProduct(z).Normalize();
            CoordinateSystem.BasisZ = z; CoordinateSystem.BasisX = x; CoordinateSystem.BasisY = z.CrossProduct(x);
            Origin = origin;
        }
        public Element Owner { get; }
        public int Id { get; set; }
        public XYZ Origin { get => CoordinateSystem.Origin; set => CoordinateSystem.Origin = value; }
        public Transform CoordinateSystem { get; }
        public ConnectorType ConnectorType { get; set; }
        public ConnectorProfileType Shape { get; set; } = ConnectorProfileType.Round;
        public double Radius { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
        public double Angle { get; set; }
        public string Description { get; set; } = string.Empty;
        public FlowDirectionType Direction { get; set; }
        public Mechanical.DuctSystemType DuctSystemType { get; set; }
        public Domain Domain { get; set; }
        public MEPSystem MEPSystem { get; set; }
        public ConnectorManager ConnectorManager { get; internal set; }
        public MEPConnectorInfo Info { get; set; }
        public MEPConnectorInfo GetMEPConnectorInfo() => Info;

        private readonly ConnectorSet _refs = new ConnectorSet();
        public ConnectorSet AllRefs => _refs;
        public bool IsConnected => _refs.Size > 0;
        public bool IsConnectedTo(Connector other) => _refs.Contains(other);
        public void ConnectTo(Connector other)
        {
            if (!_refs.Contains(other)) _refs.Insert(other);
            if (!other._refs.Contains(this)) other._refs.Insert(this);
        }
        public void DisconnectFrom(Connector other) { _refs.Erase(other); other._refs.Erase(this); }
    }

    public partial class ConnectorSet : APIObject, IEnumerable
    {
        private readonly List<Connector> _items = new List<Connector>();
        public int Size => _items.Count;
        public bool IsEmpty => _items.Count == 0;
        public bool Insert(Connector c) { if (_items.Contains(c)) return false; _items.Add(c); return true; }
        public bool Contains(Connector c) => _items.Contains(c);
        public void Erase(Connector c) => _items.Remove(c);
        public ConnectorSetIterator ForwardIterator() => new ConnectorSetIterator(_items);
        public IEnumerator GetEnumerator() => ForwardIterator();
    }

    public partial class ConnectorSetIterator : APIObject, IEnumerator
    {
        private readonly List<Connector> _items;
        private int _index = -1;
        internal ConnectorSetIterator(List<Connector> items) { _items = items.ToList(); }
        public object Current => _items[_index];
        public bool MoveNext() => ++_index < _items.Count;
        public void Reset() => _index = -1;
    }

    public partial class ConnectorManager : APIObject
    {
        public ConnectorManager(Element owner) { Owner = owner; }
        public Element Owner { get; }
        public ConnectorSet Connectors { get; } = new ConnectorSet();
        public ConnectorSet UnusedConnectors { get { var s = new ConnectorSet(); foreach (Connector c in Connectors) if (!c.IsConnected) s.Insert(c); return s; } }
        /// <summary>Adds a connector to the owner (Revit's families define them).</summary>
        public Connector Add(Connector c) { c.ConnectorManager = this; c.Id = Connectors.Size; Connectors.Insert(c); return c; }
        public Connector Lookup(int index) { foreach (Connector c in Connectors) if (c.Id == index) return c; return null; }
    }

    public partial class MEPConnectorInfo : APIObject
    {
        public bool IsPrimary { get; set; }
        public bool IsSecondary { get; set; }
    }

    public partial class MEPFamilyConnectorInfo : MEPConnectorInfo
    {
        /// <summary>Family parameter ids associated with the connector's parameters, by connector parameter id.</summary>
        public Dictionary<ElementId, ElementId> Associations { get; } = new Dictionary<ElementId, ElementId>();
        public ElementId GetAssociateFamilyParameterId(ElementId connectorParameterId) =>
            Associations.TryGetValue(connectorParameterId, out var id) ? id : ElementId.InvalidElementId;
    }

    public partial class MEPModel : APIObject
    {
        public MEPModel(Element owner) { ConnectorManager = new ConnectorManager(owner); }
        public ConnectorManager ConnectorManager { get; }
    }

    public partial class MEPSystem : Element { }

    public partial class MEPCurve : Element
    {
        public MEPCurve() { ConnectorManager = new ConnectorManager(this); }
        public ConnectorManager ConnectorManager { get; }
        public MEPSystem MEPSystem { get; set; }
        public Level ReferenceLevel { get; set; }
        public double LevelOffset { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
    }
}

namespace Autodesk.Revit.DB.Plumbing
{
    public partial class Pipe : MEPCurve { }
}

namespace Autodesk.Revit.DB.Mechanical
{
    public partial class Duct : MEPCurve { }
}
