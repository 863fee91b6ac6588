// Part of the Revit stand-in (RevitAPI.dll): members 017 (Gravity.API.ExternalFamilyBrowser) calls.
using System.IO;
using System.Linq;

namespace Autodesk.Revit.DB
{
    public partial class AddInId
    {
        /// <summary>The add-in's name as its manifest would give it; here what the host sets.</summary>
        public string AddInName { get; set; } = string.Empty;
        public string GetAddInName() => AddInName;
    }

    public partial class Document
    {
        /// <summary>
        /// Adds a Family element named after the file. False when the file is missing or a family of
        /// that name is already in the document.
        /// </summary>
        public bool LoadFamily(string filename)
        {
            if (string.IsNullOrEmpty(filename)) throw new Exceptions.ArgumentException("filename");
            if (!File.Exists(filename)) return false;
            string name = Path.GetFileNameWithoutExtension(filename);
            if (_elements.OfType<Family>().Any(f => f.Name == name)) return false;
            AddElement(new Family { Name = name });
            return true;
        }

        /// <summary>Nothing of Revit's regeneration is rebuilt.</summary>
        public void Regenerate() { }
    }
}
