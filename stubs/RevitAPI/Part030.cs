// Part of the Revit stand-in (RevitAPI.dll): members 030 (Gravity.API.UI.Dockable) calls.
namespace Autodesk.Revit.DB
{
    /// <summary>MEP family part types (values as Revit documents them).</summary>
    public enum PartType
    {
        Undefined = -1, Normal = 0, DuctMounted = 1, JunctionBox = 2, AttachesTo = 3, BreaksInto = 4, Elbow = 5, Tee = 6,
        Transition = 7, Cross = 8, Cap = 9, TapPerpendicular = 10, TapAdjustable = 11, Offset = 12, Union = 13,
        PanelBoard = 14, Transformer = 15, SwitchBoard = 16, OtherPanel = 17, EquipmentSwitch = 18, Switch = 19,
        ValveBreaksInto = 20, SpudPerpendicular = 21, SpudAdjustable = 22, Damper = 23, Wye = 24, LateralTee = 25,
        LateralCross = 26, Pants = 27, MultiPort = 28, ValveNormal = 29,
        DirectionChange = 100
    }
}
