// Part of the Revit stand-in (RevitAPI.dll): members 022 (Gravity.API.FileUpgrader) calls.
namespace Autodesk.Revit.DB
{
    public partial class FamilyParameter
    {
        /// <summary>The formula set on the parameter; null where it has none.</summary>
        public string Formula { get; set; }
        public bool CanAssignFormula { get; set; } = true;
    }
}
