// Part of the Revit stand-in (RevitAPI.dll): what an add-in's start (034 GravityApplication.OnStartup
// and InitApplication) meets on the application side — the controlled application's events and
// version, the failures API its FailuresProcessing handler reads, and the updater registry.
// Plain: events hold their handlers, registrations are recorded, nothing runs by itself.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Autodesk.Revit.DB;
using Autodesk.Revit.DB.Events;

namespace Autodesk.Revit.ApplicationServices
{
    public partial class ControlledApplication
    {
        /// <summary>
        /// These three are fixed, settable values here; in Revit they report the running release
        /// and cannot be set.
        /// </summary>
        public string VersionNumber { get; set; } = "2024";
        public string VersionName { get; set; } = "Autodesk Revit 2024";
        public string VersionBuild { get; set; } = "20230308_1635(x64)";
        public string CurrentUserAddinsLocation =>
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Autodesk", "Revit", "Addins", VersionNumber ?? "");

        /// <summary>
        /// Nothing in this stub raises these five events; in Revit the application raises them
        /// itself when the session finishes starting, when failures are processed, and when
        /// documents change, open or are created.
        /// </summary>
        public event EventHandler<ApplicationInitializedEventArgs> ApplicationInitialized;
        public event EventHandler<FailuresProcessingEventArgs> FailuresProcessing;
        public event EventHandler<DocumentChangedEventArgs> DocumentChanged;
        public event EventHandler<DocumentOpenedEventArgs> DocumentOpened;
        public event EventHandler<DocumentCreatedEventArgs> DocumentCreated;
    }

    public partial class Application
    {
        private static readonly FailureDefinitionRegistry _failureRegistry = new FailureDefinitionRegistry();
        public static FailureDefinitionRegistry GetFailureDefinitionRegistry() => _failureRegistry;
    }
}

namespace Autodesk.Revit.DB.Events
{
    public enum RevitAPIEventStatus { Cancelled = -1, Failed = 0, Succeeded = 1 }

    public partial class ApplicationInitializedEventArgs : EventArgs { }

    public partial class FailuresProcessingEventArgs : EventArgs
    {
        private readonly FailuresAccessor _accessor;
        public FailuresProcessingEventArgs(FailuresAccessor failuresAccessor) { _accessor = failuresAccessor; }
        public FailuresAccessor GetFailuresAccessor() => _accessor;
    }

    public partial class DocumentChangedEventArgs : EventArgs
    {
        private readonly Document _document;
        public DocumentChangedEventArgs(Document document) { _document = document; }
        public Document GetDocument() => _document;
    }

    public partial class DocumentOpenedEventArgs : EventArgs
    {
        public DocumentOpenedEventArgs(Document document) { Document = document; }
        public Document Document { get; }
        public RevitAPIEventStatus Status { get; set; } = RevitAPIEventStatus.Succeeded;
    }

    public partial class DocumentCreatedEventArgs : EventArgs
    {
        public DocumentCreatedEventArgs(Document document) { Document = document; }
        public Document Document { get; }
        public RevitAPIEventStatus Status { get; set; } = RevitAPIEventStatus.Succeeded;
    }
}

namespace Autodesk.Revit.DB
{
    public enum FailureSeverity { None = 0, Warning = 1, Error = 2, DocumentCorruption = 3 }

    public partial class FailureDefinitionId : IEquatable<FailureDefinitionId>
    {
        public FailureDefinitionId(Guid guid) { Guid = guid; }
        public Guid Guid { get; }
        public bool Equals(FailureDefinitionId other) => !(other is null) && other.Guid == Guid;
        public override bool Equals(object obj) => Equals(obj as FailureDefinitionId);
        public override int GetHashCode() => Guid.GetHashCode();
        public static bool operator ==(FailureDefinitionId a, FailureDefinitionId b) => a is null ? b is null : a.Equals(b);
        public static bool operator !=(FailureDefinitionId a, FailureDefinitionId b) => !(a == b);
    }

    public partial class FailureDefinitionAccessor
    {
        private readonly FailureDefinitionId _id;
        private readonly FailureSeverity _severity;
        private readonly string _description;
        public FailureDefinitionAccessor(FailureDefinitionId id, FailureSeverity severity, string description)
        { _id = id; _severity = severity; _description = description; }
        public FailureDefinitionId GetId() => _id;
        public FailureSeverity GetSeverity() => _severity;
        public string GetDescriptionText() => _description;
    }

    /// <summary>The session's failure definitions: the built-in ones the suite names.</summary>
    public partial class FailureDefinitionRegistry
    {
        /// <summary>
        /// Only these six definitions are held, so FindFailureDefinition returns null for any other
        /// id; Revit's registry holds all of its built-in failures as well as those that add-ins
        /// define.
        /// </summary>
        private readonly List<FailureDefinitionAccessor> _definitions = new List<FailureDefinitionAccessor>
        {
            new FailureDefinitionAccessor(BuiltInFailures.SystemsFailures.FamilyDoesntMatchSystemProperties, FailureSeverity.Warning, "The family does not match the system properties."),
            new FailureDefinitionAccessor(BuiltInFailures.SystemsFailures.FamilyDoesntMatchSystemPropertiesWasDisconnected, FailureSeverity.Warning, "The family does not match the system properties and was disconnected."),
            new FailureDefinitionAccessor(BuiltInFailures.ConnectorFailures.DisconnectedElements, FailureSeverity.Warning, "Elements were disconnected."),
            new FailureDefinitionAccessor(BuiltInFailures.ConnectorFailures.ElementsAreDisconnected, FailureSeverity.Warning, "Elements are disconnected."),
            new FailureDefinitionAccessor(BuiltInFailures.ConnectorFailures.ElementsNeedToBeDisconnected, FailureSeverity.Warning, "Elements need to be disconnected."),
            new FailureDefinitionAccessor(BuiltInFailures.ConnectorFailures.MultipleNetwork, FailureSeverity.Warning, "Elements belong to several networks."),
        };
        public FailureDefinitionAccessor FindFailureDefinition(FailureDefinitionId id) => _definitions.FirstOrDefault(d => d.GetId() == id);
        public IList<FailureDefinitionAccessor> ListAllFailureDefinitions() => new List<FailureDefinitionAccessor>(_definitions);
    }

    public static partial class BuiltInFailures
    {
        public static partial class SystemsFailures
        {
            public static FailureDefinitionId FamilyDoesntMatchSystemProperties { get; } = new FailureDefinitionId(new Guid("6e7a5f02-4b3c-4d21-9a0e-1f2c3b4d5e61"));
            public static FailureDefinitionId FamilyDoesntMatchSystemPropertiesWasDisconnected { get; } = new FailureDefinitionId(new Guid("6e7a5f02-4b3c-4d21-9a0e-1f2c3b4d5e62"));
        }
        public static partial class ConnectorFailures
        {
            public static FailureDefinitionId DisconnectedElements { get; } = new FailureDefinitionId(new Guid("6e7a5f02-4b3c-4d21-9a0e-1f2c3b4d5e71"));
            public static FailureDefinitionId ElementsAreDisconnected { get; } = new FailureDefinitionId(new Guid("6e7a5f02-4b3c-4d21-9a0e-1f2c3b4d5e72"));
            public static FailureDefinitionId ElementsNeedToBeDisconnected { get; } = new FailureDefinitionId(new Guid("6e7a5f02-4b3c-4d21-9a0e-1f2c3b4d5e73"));
            public static FailureDefinitionId MultipleNetwork { get; } = new FailureDefinitionId(new Guid("6e7a5f02-4b3c-4d21-9a0e-1f2c3b4d5e74"));
        }
    }

    public partial class FailureMessageAccessor
    {
        private readonly FailureDefinitionId _id;
        private readonly string _description;
        public FailureMessageAccessor(FailureDefinitionId id, string description) { _id = id; _description = description; }
        public FailureDefinitionId GetFailureDefinitionId() => _id;
        public string GetDescriptionText() => _description;
    }

    /// <summary>The failures of one transaction; DeleteWarning takes a warning out of them.</summary>
    public partial class FailuresAccessor
    {
        private readonly string _transactionName;
        private readonly List<FailureMessageAccessor> _messages;
        public FailuresAccessor(string transactionName, IEnumerable<FailureMessageAccessor> messages)
        { _transactionName = transactionName; _messages = new List<FailureMessageAccessor>(messages); }
        public string GetTransactionName() => _transactionName;
        public IList<FailureMessageAccessor> GetFailureMessages() => new List<FailureMessageAccessor>(_messages);
        /// <summary>
        /// This removes any message, warning or not, and does nothing for a message that isn't
        /// held; Revit throws when the message is not a warning.
        /// </summary>
        public void DeleteWarning(FailureMessageAccessor failure) => _messages.Remove(failure);
    }

    public enum ChangePriority
    {
        GridsLevelsReferencePlanes = 0, Masses = 1, FloorsRoofsStructuralWalls = 2, Structure = 3, InteriorWalls = 4,
        DoorsOpeningsWindows = 5, MEPFixtures = 6, RoomsSpacesZones = 7, MEPCalculations = 8, FreeStandingComponents = 9,
        Connections = 10, Rebar = 11, MEPAccessoriesFittingsSegmentsWires = 12, MEPSystems = 13, Views = 14,
        DetailComponents = 15, Annotations = 16
    }

    /// <summary>A kind of change an updater is triggered by; two of the same kind are equal.</summary>
    public partial class ChangeType : IEquatable<ChangeType>
    {
        private readonly string _key;
        internal ChangeType(string key) { _key = key; }
        internal bool IsAny => _key == "Any";
        public bool Equals(ChangeType other) => !(other is null) && other._key == _key;
        public override bool Equals(object obj) => Equals(obj as ChangeType);
        public override int GetHashCode() => _key.GetHashCode();
    }

    public partial class Element
    {
        public static ChangeType GetChangeTypeAny() => new ChangeType("Any");
        public static ChangeType GetChangeTypeElementAddition() => new ChangeType("Addition");
        public static ChangeType GetChangeTypeElementDeletion() => new ChangeType("Deletion");
        public static ChangeType GetChangeTypeGeometry() => new ChangeType("Geometry");
        public static ChangeType GetChangeTypeParameter(ElementId id) => new ChangeType("Parameter:" + id.Value);
    }

    public partial class UpdaterId : IEquatable<UpdaterId>
    {
        private readonly AddInId _addInId;
        private readonly Guid _guid;
        public UpdaterId(AddInId id, Guid GUID) { _addInId = id; _guid = GUID; }
        public AddInId GetAddInId() => _addInId;
        public Guid GetGUID() => _guid;
        public bool Equals(UpdaterId other) => !(other is null) && other._guid == _guid && other._addInId?.GetGUID() == _addInId?.GetGUID();
        public override bool Equals(object obj) => Equals(obj as UpdaterId);
        public override int GetHashCode() => _guid.GetHashCode();
    }

    public interface IUpdater
    {
        void Execute(UpdaterData data);
        string GetAdditionalInformation();
        ChangePriority GetChangePriority();
        UpdaterId GetUpdaterId();
        string GetUpdaterName();
    }

    /// <summary>
    /// What Revit hands an updater after a transaction. Revit builds it; here a test or host does:
    /// it fills the added, modified and deleted ids and marks each change with <see cref="Trigger"/>.
    /// </summary>
    public partial class UpdaterData
    {
        private readonly Document _document;
        private readonly List<KeyValuePair<ElementId, ChangeType>> _triggered = new List<KeyValuePair<ElementId, ChangeType>>();
        public UpdaterData(Document document) { _document = document; }
        public List<ElementId> Added { get; } = new List<ElementId>();
        public List<ElementId> Modified { get; } = new List<ElementId>();
        public List<ElementId> Deleted { get; } = new List<ElementId>();
        /// <summary>Stand-in only: records that the element changed in this way.</summary>
        public void Trigger(ElementId id, ChangeType change) => _triggered.Add(new KeyValuePair<ElementId, ChangeType>(id, change));
        public Document GetDocument() => _document;
        public ICollection<ElementId> GetAddedElementIds() => new List<ElementId>(Added);
        public ICollection<ElementId> GetModifiedElementIds() => new List<ElementId>(Modified);
        public ICollection<ElementId> GetDeletedElementIds() => new List<ElementId>(Deleted);
        public bool IsChangeTriggered(ElementId id, ChangeType type) =>
            _triggered.Any(t => t.Key == id && (type.IsAny || t.Value.Equals(type)));
    }

    public partial class UpdaterInfo
    {
        internal UpdaterInfo(IUpdater updater, bool isOptional)
        { UpdaterName = updater.GetUpdaterName(); AdditionalInformation = updater.GetAdditionalInformation(); IsOptional = isOptional; }
        public string UpdaterName { get; }
        public string AdditionalInformation { get; }
        public bool IsOptional { get; }
    }

    /// <summary>The session's updaters and their triggers, recorded as registered.</summary>
    public static partial class UpdaterRegistry
    {
        private sealed class Registration
        {
            public IUpdater Updater; public bool IsOptional;
            public readonly List<KeyValuePair<ElementFilter, ChangeType>> Triggers = new List<KeyValuePair<ElementFilter, ChangeType>>();
        }
        private static readonly List<Registration> _registrations = new List<Registration>();
        private static Registration Find(UpdaterId id) => _registrations.FirstOrDefault(r => r.Updater.GetUpdaterId().Equals(id));

        public static void RegisterUpdater(IUpdater updater) => RegisterUpdater(updater, false);
        public static void RegisterUpdater(IUpdater updater, bool isOptional)
        {
            if (updater == null) throw new Exceptions.ArgumentNullException("updater");
            if (Find(updater.GetUpdaterId()) != null) throw new Exceptions.ArgumentException("An updater with the same identifier is already registered.");
            _registrations.Add(new Registration { Updater = updater, IsOptional = isOptional });
        }
        public static bool IsUpdaterRegistered(UpdaterId id) => Find(id) != null;
        public static void UnregisterUpdater(UpdaterId id)
        {
            var r = Find(id) ?? throw new Exceptions.ArgumentException("The updater is not registered.");
            _registrations.Remove(r);
        }
        /// <summary>
        /// The trigger is only recorded and nothing here ever calls the updater's Execute, whereas
        /// Revit runs the updater when a committed change matches one of its triggers.
        /// </summary>
        public static void AddTrigger(UpdaterId id, ElementFilter filter, ChangeType change)
        {
            var r = Find(id) ?? throw new Exceptions.ArgumentException("The updater is not registered.");
            if (filter == null) throw new Exceptions.ArgumentNullException("filter");
            if (change == null) throw new Exceptions.ArgumentNullException("change");
            r.Triggers.Add(new KeyValuePair<ElementFilter, ChangeType>(filter, change));
        }
        public static IList<UpdaterInfo> GetRegisteredUpdaterInfos() => _registrations.Select(r => new UpdaterInfo(r.Updater, r.IsOptional)).ToList();
    }
}
