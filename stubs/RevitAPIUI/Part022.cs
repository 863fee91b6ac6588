// Part of the Revit stand-in (RevitAPIUI.dll): members 022 (Gravity.API.FileUpgrader) calls.
namespace Autodesk.Revit.UI
{
    public partial class UIApplication
    {
        /// <summary>Opens the file (as Application.OpenDocumentFile) and makes it the active document.</summary>
        public UIDocument OpenAndActivateDocument(string fileName)
        {
            ActiveUIDocument = new UIDocument(Application.OpenDocumentFile(fileName));
            return ActiveUIDocument;
        }
    }

    public partial class UIDocument
    {
        /// <summary>Saves to the document's own path and closes it; false where it has no path.</summary>
        public bool SaveAndClose()
        {
            if (string.IsNullOrEmpty(Document.PathName)) return false;
            Document.SaveAs(Document.PathName, new DB.SaveAsOptions { OverwriteExistingFile = true });
            return Document.Close(false);
        }
    }
}
