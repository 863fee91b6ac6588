// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): family documents' parameters (FamilyManager), holding what is set on them.
using System.Collections.Generic;

namespace Autodesk.Revit.DB
{
    public partial class FamilyParameter : APIObject
    {
        private readonly Parameter _parameter;
        /// <summary>
        /// Revit gives FamilyParameter no public constructor and hands it out through
        /// FamilyManager; here a test builds one from a name, holding a Parameter of that name with
        /// no element.
        /// </summary>
        public FamilyParameter(string name, bool isShared = false) { Definition = new Definition(name); _parameter = new Parameter(name, null) { IsShared = isShared }; }
        public Definition Definition { get; }
        public ParameterSet AssociatedParameters { get; } = new ParameterSet();
        // Revit's own (non-public) accessor, which the suite reaches by reflection.
        private Parameter getParameter() => _parameter;
    }

    public partial class FamilyParameterSet : APIObjectList<FamilyParameter> { }

    public partial class FamilyManager : APIObject
    {
        public FamilyParameterSet Parameters { get; } = new FamilyParameterSet();
    }

    public partial class Document
    {
        public FamilyManager FamilyManager { get; } = new FamilyManager();
    }

    public partial class Definition
    {
        public ForgeTypeId GroupTypeId { get; set; } = new ForgeTypeId();
        public ForgeTypeId GetGroupTypeId() => GroupTypeId;
    }

    public partial class Parameter
    {
        public Element Element { get; internal set; }
        public bool IsShared { get; set; }
    }

    public partial class Element
    {
        public IList<Parameter> GetOrderedParameters() => new List<Parameter>(_parameters);
    }
}
