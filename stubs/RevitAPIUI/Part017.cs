// Part of the Revit stand-in (RevitAPIUI.dll): members 017 (Gravity.API.ExternalFamilyBrowser) calls.
using Autodesk.Revit.DB;

namespace Autodesk.Revit.UI
{
    public partial class UIControlledApplication
    {
        public AddInId ActiveAddInId { get; set; } = new AddInId(System.Guid.Empty);
    }
}
