// Part of the Revit stand-in (RevitAPI.dll): members 035 (Gravity.API.FamilyBrowser) calls: the
// document's categories, a family's types and its editing.
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace Autodesk.Revit.DB
{
    public partial class ElementId
    {
        /// <summary>The id as a 32-bit integer (Revit's older accessor).</summary>
        public int IntegerValue => (int)Value;
    }

    /// <summary>The document's categories, each made on first request and then kept.</summary>
    public partial class Categories : APIObject
    {
        private readonly Dictionary<BuiltInCategory, Category> _items = new Dictionary<BuiltInCategory, Category>();
        public Category this[BuiltInCategory categoryId]
        {
            get
            {
                if (!_items.TryGetValue(categoryId, out var c)) _items[categoryId] = c = new Category(categoryId);
                return c;
            }
        }
        public int Size => _items.Count;
    }

    public partial class Settings : APIObject
    {
        public Categories Categories { get; } = new Categories();
    }

    public partial class Document
    {
        private Settings _settings;
        public Settings Settings => _settings ?? (_settings = new Settings());

        /// <summary>A family document for the family: a new document titled after it, with no file.</summary>
        public Document EditFamily(Family loadedFamily)
        {
            if (loadedFamily == null) throw new Exceptions.ArgumentNullException("loadedFamily");
            if (!loadedFamily.IsEditable) throw new Exceptions.ArgumentException("The family is not editable.");
            return new Document(Application) { Title = loadedFamily.Name + ".rfa", IsFamilyDocument = true };
        }
    }

    public partial class Family
    {
        public bool IsEditable { get; set; } = true;
        /// <summary>The ids of the document's family types of this family.</summary>
        public ISet<ElementId> GetFamilySymbolIds() =>
            new HashSet<ElementId>(Document == null ? Enumerable.Empty<ElementId>() : Document.Elements.OfType<FamilySymbol>().Where(s => s.Family == this).Select(s => s.Id));
    }

    public partial class ElementType
    {
        /// <summary>Previews are drawn by Revit; a blank picture of the asked size here.</summary>
        public Bitmap GetPreviewImage(Size size) => new Bitmap(size.Width, size.Height);
    }
}
