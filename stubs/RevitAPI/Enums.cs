// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): enumerations the suite names, with Revit's values where the code casts raw numbers.
namespace Autodesk.Revit.DB
{
    /// <summary>
    /// Revit's BuiltInCategory has many more members than the few listed here, so a category the
    /// suite does not name cannot be cast to a member of this stub.
    /// </summary>
    public enum BuiltInCategory
    {
        INVALID = -1,
        OST_Walls = -2000011,
        OST_Floors = -2000032,
        OST_GenericModel = -2000151,
        OST_MechanicalEquipment = -2001140,
        OST_PlumbingFixtures = -2001160,
        OST_StructuralFraming = -2001320,
        OST_SpecialityEquipment = -2001350,
        OST_PlumbingEquipment = -2001390,
        OST_DuctCurves = -2008000,
        OST_DuctFitting = -2008010,
        OST_DuctTerminal = -2008013,
        OST_DuctAccessory = -2008016,
        OST_PipeCurves = -2008044,
        OST_PipeFitting = -2008049,
        OST_PipeAccessory = -2008055,
        OST_Sprinklers = -2008099,
        OST_CableTrayFitting = -2008126,
        OST_CableTray = -2008130,
        OST_ConduitFitting = -2008128,
        OST_Conduit = -2008132,
        OST_Wire = -2008039,
        OST_LightingDevices = -2008087,
        OST_ElectricalEquipment = -2001040,
        OST_ElectricalFixtures = -2001060,
        OST_LightingFixtures = -2001120,
    }

    public enum BuiltInParameter
    {
        INVALID = -1,
        ALL_MODEL_DESCRIPTION = -1002001,
        ALL_MODEL_MODEL = -1002002,
        CURVE_ELEM_LENGTH = -1004005,
        RBS_CURVE_DIAMETER_PARAM = -1114103,
        RBS_PIPE_DIAMETER_PARAM = -1140225,
        RBS_START_LEVEL_PARAM = -1140300,
        /// <summary>
        /// From here on, the values run in sequence from -1990000 and differ from the numbers Revit
        /// gives these parameters, so only the members above match Revit when a raw number is cast.
        /// </summary>
        ALL_MODEL_INSTANCE_COMMENTS = -1990000,
        ALL_MODEL_MANUFACTURER = -1990001,
        ALL_MODEL_MARK = -1990002,
        ALL_MODEL_TYPE_NAME = -1990003,
        CONNECTOR_DIAMETER = -1990004,
        CONNECTOR_RADIUS = -1990005,
        ELEM_FAMILY_AND_TYPE_PARAM = -1990006,
        ELEM_FAMILY_PARAM = -1990007,
        ELEM_TYPE_PARAM = -1990008,
        FAMILY_HIDDEN_WHEN_NO_VIEWS_FLAG = -1990009,
        FAMILY_IS_SHARED = -1990010,
        FAMILY_LEVEL_PARAM = -1990011,
        FAMILY_RFA_PATH_PSEUDO_PARAM = -1990012,
        FAMILY_SHARED = -1990013,
        FUNCTION_PARAM = -1990014,
        INSTANCE_REFERENCE_LEVEL_PARAM = -1990015,
        INSTANCE_SCHEDULE_ONLY_LEVEL_PARAM = -1990016,
        RBS_ADJUSTMENTS_FROM_SPOOLS = -1990017,
        RBS_CALCULATED_SIZE = -1990018,
        RBS_CTC_PACKAGING_MARK = -1990019,
        RBS_CURVE_HEIGHT_PARAM = -1990020,
        RBS_CURVE_WIDTH_PARAM = -1990021,
        RBS_DUCT_LOWER_END_CURVE_TYPE_PARAM = -1990022,
        RBS_DUCT_SYSTEM_TYPE_PARAM = -1990023,
        RBS_DUCT_UPPER_END_CURVE_TYPE_PARAM = -1990024,
        RBS_OFFSET_PARAM = -1990025,
        RBS_PIPE_INNER_DIAM_PARAM = -1990026,
        RBS_PIPE_OUTER_DIAMETER = -1990027,
        RBS_PIPE_PARENT_SPOOL_ID_PARAM = -1990028,
        RBS_PIPE_SLOPE = -1990029,
        RBS_PIPING_SYSTEM_TYPE_PARAM = -1990030,
        RBS_START_OFFSET_PARAM = -1990031,
        RBS_SYSTEM_CLASSIFICATION_PARAM = -1990032,
        SCHEDULE_LEVEL_PARAM = -1990033,
        // 002 and 025 (a C# enum takes no members from a Part file):
        ALL_MODEL_TYPE_COMMENTS = -1990100,
        ALL_MODEL_URL = -1990101,
        ID_PARAM = -1990102,
        RBS_PIPING_SYSTEM_SHAPE = -1990103,
        SYMBOL_FAMILY_NAME_PARAM = -1990104,
        SYMBOL_NAME_PARAM = -1990105,
    }

    public enum StorageType { None = 0, Integer = 1, Double = 2, String = 3, ElementId = 4 }

    public enum ViewType
    {
        Undefined = 0, FloorPlan = 1, EngineeringPlan = 115, AreaPlan = 116, CeilingPlan = 2, Elevation = 3, Section = 117,
        Detail = 118, ThreeD = 4, Schedule = 5, DraftingView = 10, DrawingSheet = 6, Legend = 11, Report = 8,
        ProjectBrowser = 7, SystemBrowser = 12, CostReport = 244, LoadsReport = 245, PresureLossReport = 246,
        ColumnSchedule = 120, PanelSchedule = 121, Walkthrough = 124, Rendering = 125, Internal = 214
    }

    public enum ViewFamily
    {
        Invalid = 101, ThreeDimensional = 102, Walkthrough = 103, ImageView = 104, Schedule = 106, CostReport = 107,
        Sheet = 108, Drafting = 109, Legend = 110, FloorPlan = 111, CeilingPlan = 112, AreaPlan = 113, StructuralPlan = 114,
        Section = 115, Detail = 116, Elevation = 117, LoadsReport = 118, PressureLossReport = 119, PanelSchedule = 120,
        GraphicalColumnSchedule = 121
    }

    public enum ConnectorType { Invalid = 0, End = 1, Curve = 2, Physical = 19, Reference = 20, Logical = 64, MasterSurface = 256, AnyEnd = 129, NodeReference = 8, BlankEnd = 17 }
    public enum ConnectorProfileType { Invalid = -1, Round = 0, Rectangular = 1, Oval = 2 }
    public enum FlowDirectionType { Bidirectional = 0, In = 1, Out = 2 }
    public enum TransactionStatus { Uninitialized = 0, Started = 1, RolledBack = 2, Committed = 3, Pending = 4, Error = 5, Proceed = 6 }
}

namespace Autodesk.Revit.DB.Mechanical
{
    public enum DuctSystemType { UndefinedSystemType = 0, SupplyAir = 1, ReturnAir = 2, ExhaustAir = 3, OtherAir = 4, Fitting = 5, Global = 6 }
}
