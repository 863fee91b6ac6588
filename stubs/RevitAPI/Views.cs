// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): views and family size tables, holding the values set on them.
using System.Collections.Generic;
using System.Linq;

namespace Autodesk.Revit.DB
{
    public partial class View : Element
    {
        public ViewType ViewType { get; set; }
        public bool IsTemplate { get; set; }
    }

    public partial class View3D : View { }

    public partial class ViewFamilyType : ElementType
    {
        public ViewFamily ViewFamily { get; set; }
    }

    public partial class FamilySizeTableColumn : APIObject
    {
        public FamilySizeTableColumn(string name, ForgeTypeId spec, ForgeTypeId unit) { Name = name; Spec = spec; Unit = unit; }
        public string Name { get; }
        private ForgeTypeId Spec, Unit;
        public ForgeTypeId GetSpecTypeId() => Spec;
        public ForgeTypeId GetUnitTypeId() => Unit;
    }

    /// <summary>A lookup table: its column headers and rows of text cells.</summary>
    public partial class FamilySizeTable : APIObject
    {
        public List<FamilySizeTableColumn> Columns { get; } = new List<FamilySizeTableColumn>();
        public List<string[]> Rows { get; } = new List<string[]>();
        public int NumberOfColumns => Columns.Count;
        public int NumberOfRows => Rows.Count;
        public FamilySizeTableColumn GetColumnHeader(int index) => Columns[index];
        public string AsValueString(int row, int column) => Rows[row][column];
    }

    public partial class FamilySizeTableManager : APIObject
    {
        /// <summary>The tables of each family, by family id (what a family document holds in Revit).</summary>
        public static Dictionary<ElementId, FamilySizeTableManager> Managers { get; } = new Dictionary<ElementId, FamilySizeTableManager>();
        public Dictionary<string, FamilySizeTable> Tables { get; } = new Dictionary<string, FamilySizeTable>();
        public static FamilySizeTableManager GetFamilySizeTableManager(Document document, ElementId familyId) =>
            Managers.TryGetValue(familyId, out var m) ? m : null;
        public int NumberOfSizeTables => Tables.Count;
        public IList<string> GetAllSizeTableNames() => Tables.Keys.ToList();
        public FamilySizeTable GetSizeTable(string tableName) => Tables.TryGetValue(tableName, out var t) ? t : null;
    }
}
