// Stand-in for Infragistics Windows Forms (Infragistics.Win.UltraWinGrid): UltraGrid (a DataGridView) and
// UltraCombo (a ComboBox) bound for real to their DataSource: the layout holds bands and columns, the rows
// read and write the bound items, and the grid events fire on binding and selection.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinEditors;

namespace Infragistics.Win.UltraWinGrid
{
    public enum CellClickAction { Default = 0, Edit = 1, RowSelect = 2, CellSelect = 3, EditAndSelectText = 4, ActivateOnly = 5 }
    public enum Activation { AllowEdit = 0, ActivateOnly = 1, NoEdit = 2, Disabled = 3 }
    public enum SelectType { Default = 0, None = 1, Single = 2, Extended = 3, SingleAutoDrag = 4, ExtendedAutoDrag = 5 }
    public enum ViewStyle { SingleBand = 0, MultiBand = 1 }
    public enum AutoFitStyle { None = 0, ResizeAllColumns = 1, ExtendLastColumn = 2 }
    public enum AllowColSwapping { Default = 0, NotAllowed = 1, WithinBand = 2, WithinGroup = 3 }
    public enum AllowColSizing { Default = 0, None = 1, Free = 2, Synchronized = 3 }
    public enum AllowColMoving { Default = 0, NotAllowed = 1, WithinBand = 2, WithinGroup = 3 }
    public enum AllowAddNew { Default = 0, No = 1, Yes = 2, TemplateOnTop = 3, TemplateOnBottom = 4, FixedAddRowOnTop = 5, FixedAddRowOnBottom = 6 }
    public enum RowLayoutColumnInfoContext { Column = 0, Group = 1, Row = 2 }
    public enum SortIndicator { Default = 0, None = 1, Ascending = 2, Descending = 3, Disabled = 4 }
    public enum ScrollStyle { Deferred = 0, Immediate = 1 }
    public enum ScrollBounds { ScrollToLastItem = 0, ScrollToFill = 1 }
    public enum ExcludeFromColumnChooser { Default = 0, False = 1, True = 2 }
    public enum RowSizing { Default = 0, Fixed = 1, Free = 2, Sychronized = 3, AutoFixed = 4, AutoFree = 5 }
    public enum HeaderClickAction { Default = 0, Select = 1, SortSingle = 2, SortMulti = 3, ExternalSortSingle = 4, ExternalSortMulti = 5 }
    public enum ColumnStyle { Default = 0, Edit = 1, CheckBox = 2, DropDown = 3, DropDownList = 4, Button = 5, Image = 6, DateTime = 7 }
    public enum CardStyle { MergedLabels = 0, StandardLabels = 1, VariableHeight = 2, Compressed = 3 }
    [Flags] public enum SpecialRowSeparator { Default = 0, None = 1, FilterRow = 2, TemplateAddRow = 4, FixedRows = 8, SummaryRow = 16, All = 30 }
    public enum Scrollbars { Default = 0, None = 1, Horizontal = 2, Vertical = 3, Both = 4, Automatic = 5 }
    public enum RowSelectorHeaderStyle { Default = 0, None = 1, ExtendFirstColumn = 2, SeparateElement = 3, ColumnChooserButton = 4, ColumnChooserButtonFixedSize = 5 }
    public enum RowSelectorStyle { Default = 0, Standard = 1, XPThemed = 2, WindowsXPCommand = 3, WindowsVista = 4 }
    public enum RowLayoutStyle { None = 0, ColumnLayout = 1, GroupLayout = 2 }
    public enum Nullable { Automatic = 0, Null = 1, EmptyString = 2, Nothing = 3, Disallow = 4 }
    public enum FilterUIType { Default = 0, HeaderIcons = 1, FilterRow = 2 }
    public enum ErrorType { Generic = 0, Data = 1, MaskInput = 2, Print = 3, Summary = 4, MultiCellOperation = 5 }
    public enum UltraComboStyle { DropDown = 0, DropDownList = 1 }
    public enum TabNavigation { NextCell = 0, NextControl = 1, NextControlOnLastCell = 2 }
    public enum LoadStyle { PreloadRows = 0, LoadOnDemand = 1 }
    public enum InvalidValueBehavior { Default = 0, RetainValueAndFocus = 1, RevertValue = 2, RevertValueAndRetainFocus = 3 }
    public enum FilterOperatorLocation { Default = 0, WithOperand = 1, AboveOperand = 2, Hidden = 3 }
    [Flags] public enum FilterOperatorDropDownItems { Default = 0, Equals = 1, NotEquals = 2, LessThan = 4, LessThanOrEqualTo = 8, GreaterThan = 16, GreaterThanOrEqualTo = 32, Like = 64, Match = 128, StartsWith = 256, Contains = 512, All = 1023 }
    public enum FilterOperatorDefaultValue { Default = 0, Equals = 1, NotEquals = 2, StartsWith = 3, Contains = 4, Like = 5 }
    public enum FilterOperandStyle { Default = 0, None = 1, Edit = 2, DropDownList = 3, Combo = 4, Disabled = 5, UseColumnEditor = 6 }
    public enum FilterEvaluationTrigger { Default = 0, OnCellValueChange = 1, OnLeaveCell = 2, OnLeaveRow = 3, OnEnterKey = 4, OnKeyPress = 5 }
    public enum DataErrorSource { Unspecified = 0, CellUpdate = 1, RowUpdate = 2, RowAdd = 3, RowDelete = 4 }
    public enum RowFilterMode { Default = 0, AllRowsInBand = 1, SiblingRowsOnly = 2 }

    /// <summary>The grid's built-in strings, replaced through the customizer.</summary>
    public static class Resources
    {
        private static readonly ResourceCustomizer s_Customizer = new ResourceCustomizer();
        public static ResourceCustomizer Customizer { get { return s_Customizer; } }
    }

    internal static class Ap
    {
        /// <summary>
        /// Appearances made here are kept but applied to nothing, so grid, row, cell and header
        /// appearances do not change what the DataGridView paints, unlike Infragistics.
        /// </summary>
        internal static AppearanceBase Get(ref AppearanceBase field) { return field ?? (field = new Infragistics.Win.Appearance()); }
    }

    /// <summary>
    /// Each setting of an override, on the layout or on a band, is only stored, and nothing in this
    /// stub reads it. Editing, sizing, selection, filter UI and row selectors keep the
    /// DataGridView's own behaviour, whereas Infragistics applies these settings.
    /// </summary>
    public class UltraGridOverride
    {
        private AppearanceBase m_ActiveCell, m_ActiveRow, m_AddRow, m_CardArea, m_CardCaption, m_Cell, m_EditCell, m_FilterCell,
            m_FilterRow, m_FilterRowActive, m_FixedRow, m_GroupByRow, m_Header, m_HotTrackRow, m_RowAlternate, m_Row,
            m_SelectedCardCaption, m_SelectedRow, m_SpecialRowSeparator, m_TemplateAddRow, m_TemplateAddRowPrompt;
        public AppearanceBase ActiveCellAppearance { get { return Ap.Get(ref m_ActiveCell); } set { m_ActiveCell = value; } }
        public AppearanceBase ActiveRowAppearance { get { return Ap.Get(ref m_ActiveRow); } set { m_ActiveRow = value; } }
        public AppearanceBase AddRowAppearance { get { return Ap.Get(ref m_AddRow); } set { m_AddRow = value; } }
        public AppearanceBase CardAreaAppearance { get { return Ap.Get(ref m_CardArea); } set { m_CardArea = value; } }
        public AppearanceBase CardCaptionAppearance { get { return Ap.Get(ref m_CardCaption); } set { m_CardCaption = value; } }
        public AppearanceBase CellAppearance { get { return Ap.Get(ref m_Cell); } set { m_Cell = value; } }
        public AppearanceBase EditCellAppearance { get { return Ap.Get(ref m_EditCell); } set { m_EditCell = value; } }
        public AppearanceBase FilterCellAppearance { get { return Ap.Get(ref m_FilterCell); } set { m_FilterCell = value; } }
        public AppearanceBase FilterRowAppearance { get { return Ap.Get(ref m_FilterRow); } set { m_FilterRow = value; } }
        public AppearanceBase FilterRowAppearanceActive { get { return Ap.Get(ref m_FilterRowActive); } set { m_FilterRowActive = value; } }
        public AppearanceBase FixedRowAppearance { get { return Ap.Get(ref m_FixedRow); } set { m_FixedRow = value; } }
        public AppearanceBase GroupByRowAppearance { get { return Ap.Get(ref m_GroupByRow); } set { m_GroupByRow = value; } }
        public AppearanceBase HeaderAppearance { get { return Ap.Get(ref m_Header); } set { m_Header = value; } }
        public AppearanceBase HotTrackRowAppearance { get { return Ap.Get(ref m_HotTrackRow); } set { m_HotTrackRow = value; } }
        public AppearanceBase RowAlternateAppearance { get { return Ap.Get(ref m_RowAlternate); } set { m_RowAlternate = value; } }
        public AppearanceBase RowAppearance { get { return Ap.Get(ref m_Row); } set { m_Row = value; } }
        public AppearanceBase SelectedCardCaptionAppearance { get { return Ap.Get(ref m_SelectedCardCaption); } set { m_SelectedCardCaption = value; } }
        public AppearanceBase SelectedRowAppearance { get { return Ap.Get(ref m_SelectedRow); } set { m_SelectedRow = value; } }
        public AppearanceBase SpecialRowSeparatorAppearance { get { return Ap.Get(ref m_SpecialRowSeparator); } set { m_SpecialRowSeparator = value; } }
        public AppearanceBase TemplateAddRowAppearance { get { return Ap.Get(ref m_TemplateAddRow); } set { m_TemplateAddRow = value; } }
        public AppearanceBase TemplateAddRowPromptAppearance { get { return Ap.Get(ref m_TemplateAddRowPrompt); } set { m_TemplateAddRowPrompt = value; } }
        /// <summary>
        /// Setting AllowAddNew to Yes or a template value still leaves the grid without an add-row
        /// here, because nothing reads it; Infragistics then shows one.
        /// </summary>
        public AllowAddNew AllowAddNew { get; set; }
        public AllowColMoving AllowColMoving { get; set; }
        public AllowColSizing AllowColSizing { get; set; }
        public AllowColSwapping AllowColSwapping { get; set; }
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public int CellPadding { get; set; }
        public int DefaultColWidth { get; set; }
        public int DefaultRowHeight { get; set; }
        public FilterEvaluationTrigger FilterEvaluationTrigger { get; set; }
        public FilterOperandStyle FilterOperandStyle { get; set; }
        public FilterOperatorDefaultValue FilterOperatorDefaultValue { get; set; }
        public FilterOperatorDropDownItems FilterOperatorDropDownItems { get; set; }
        public FilterOperatorLocation FilterOperatorLocation { get; set; }
        public string FilterRowPrompt { get; set; }
        public int FilterRowSpacingAfter { get; set; }
        public int FilterRowSpacingBefore { get; set; }
        public FilterUIType FilterUIType { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public int MinRowHeight { get; set; }
        public RowFilterMode RowFilterMode { get; set; }
        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
        public RowSelectorStyle RowSelectorStyle { get; set; }
        public DefaultableBoolean RowSelectors { get; set; }
        public RowSizing RowSizing { get; set; }
        public int RowSizingAutoMaxLines { get; set; }
        public int RowSpacingAfter { get; set; }
        public int RowSpacingBefore { get; set; }
        public SelectType SelectTypeCell { get; set; }
        public SelectType SelectTypeCol { get; set; }
        public SelectType SelectTypeRow { get; set; }
        public SpecialRowSeparator SpecialRowSeparator { get; set; }
        public string TemplateAddRowPrompt { get; set; }
        public int TemplateAddRowSpacingAfter { get; set; }
        public int TemplateAddRowSpacingBefore { get; set; }
        public InvalidValueBehavior InvalidValueBehavior { get; set; }
    }

    public class GroupByBox
    {
        private AppearanceBase m_Appearance, m_BandLabel, m_Prompt;
        public AppearanceBase Appearance { get { return Ap.Get(ref m_Appearance); } set { m_Appearance = value; } }
        public AppearanceBase BandLabelAppearance { get { return Ap.Get(ref m_BandLabel); } set { m_BandLabel = value; } }
        public AppearanceBase PromptAppearance { get { return Ap.Get(ref m_Prompt); } set { m_Prompt = value; } }
        public UIElementBorderStyle BorderStyle { get; set; }
        public bool Hidden { get; set; }
    }

    /// <summary>Element of the whole grid; no layout is computed, so ElementFromPoint finds nothing.</summary>
    public class UltraGridUIElement : UIElement
    {
        public UltraGridUIElement(Control control) { Control = control; }
    }

    public class HeaderUIElement : UIElement
    {
        public HeaderUIElement(UIElement parent, HeaderBase header) : base(parent, header) { }
        public HeaderBase Header { get { return (HeaderBase)GetContext(); } }
    }

    /// <summary>
    /// Apart from Bands, the layout's settings are only stored. ViewStyle, AutoFitStyle, scrollbars
    /// and the group-by box change nothing on screen in this stub, whereas Infragistics lays the
    /// grid out by them.
    /// </summary>
    public class UltraGridLayout
    {
        private AppearanceBase m_Appearance, m_Caption;
        private readonly BandsCollection m_Bands;
        private readonly UltraGridOverride m_Override = new UltraGridOverride();
        private readonly GroupByBox m_GroupByBox = new GroupByBox();
        internal readonly Control Owner;
        private UltraGridUIElement m_UIElement;
        public UltraGridLayout() : this(null) { }
        internal UltraGridLayout(Control owner) { Owner = owner; m_Bands = new BandsCollection(this); }
        public AppearanceBase Appearance { get { return Ap.Get(ref m_Appearance); } set { m_Appearance = value; } }
        public AppearanceBase CaptionAppearance { get { return Ap.Get(ref m_Caption); } set { m_Caption = value; } }
        public BandsCollection Bands { get { return m_Bands; } }
        /// <summary>The designer adds its bands here; they are the layout's bands.</summary>
        public BandsCollection BandsSerializer { get { return m_Bands; } }
        public UltraGridOverride Override { get { return m_Override; } }
        public GroupByBox GroupByBox { get { return m_GroupByBox; } }
        public UltraGridUIElement UIElement { get { return m_UIElement ?? (m_UIElement = new UltraGridUIElement(Owner)); } }
        public AutoFitStyle AutoFitStyle { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public DefaultableBoolean CaptionVisible { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public Scrollbars Scrollbars { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public TabNavigation TabNavigation { get; set; }
        public LoadStyle LoadStyle { get; set; }
        public bool AllowAutoScrollOnMouseActivation { get; set; }
    }

    public class BandsCollection : IEnumerable
    {
        private readonly List<UltraGridBand> m_Items = new List<UltraGridBand>();
        internal readonly UltraGridLayout Layout;
        internal BandsCollection(UltraGridLayout layout) { Layout = layout; }
        public int Count { get { return m_Items.Count; } }
        public UltraGridBand this[int index] { get { return m_Items[index]; } }
        public UltraGridBand this[string key] { get { return m_Items.Find(b => string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public int Add(UltraGridBand band) { band.Layout = Layout; m_Items.Add(band); return m_Items.Count - 1; }
        public bool Exists(string key) { return this[key] != null; }
        internal void Clear() { m_Items.Clear(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class CardSettings
    {
        public bool AutoFit { get; set; }
        public string CaptionField { get; set; }
        public int LabelWidth { get; set; }
        public CardStyle Style { get; set; }
        public int Width { get; set; }
    }

    public class RowLayout
    {
        private readonly Dictionary<string, RowLayoutColumnInfo> m_Infos = new Dictionary<string, RowLayoutColumnInfo>();
        public RowLayout() { }
        public RowLayout(string key) { Key = key; }
        public string Key { get; set; }
        public RowLayoutColumnInfosCollection ColumnInfos { get { return new RowLayoutColumnInfosCollection(m_Infos); } }
        public RowLayoutStyle RowLayoutStyle { get; set; }
    }

    public class RowLayoutColumnInfosCollection
    {
        private readonly Dictionary<string, RowLayoutColumnInfo> m_Infos;
        internal RowLayoutColumnInfosCollection(Dictionary<string, RowLayoutColumnInfo> infos) { m_Infos = infos; }
        public void AddRange(RowLayoutColumnInfo[] infos) { foreach (var i in infos) m_Infos[i.Key] = i; }
        public RowLayoutColumnInfo this[string key]
        {
            get { RowLayoutColumnInfo i; if (!m_Infos.TryGetValue(key, out i)) m_Infos[key] = i = new RowLayoutColumnInfo(RowLayoutColumnInfoContext.Column, key); return i; }
        }
    }

    public class RowLayoutsCollection : IEnumerable
    {
        private readonly List<RowLayout> m_Items = new List<RowLayout>();
        public int Count { get { return m_Items.Count; } }
        public RowLayout this[int index] { get { return m_Items[index]; } }
        public void Add(RowLayout layout) { m_Items.Add(layout); }
        public void AddRange(RowLayout[] layouts) { m_Items.AddRange(layouts); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class RowLayoutColumnInfo
    {
        public RowLayoutColumnInfo(RowLayoutColumnInfoContext context, string key) { Context = context; Key = key; }
        public RowLayoutColumnInfo(RowLayoutColumnInfoContext context, string key, int parentGroupIndex, DefaultableBoolean parentGroupKeyResolved) : this(context, key) { }
        public RowLayoutColumnInfoContext Context { get; private set; }
        public string Key { get; private set; }
        public int OriginX { get; set; }
        public int OriginY { get; set; }
        public int SpanX { get; set; }
        public int SpanY { get; set; }
        public Size PreferredCellSize { get; set; }
        public Size PreferredLabelSize { get; set; }
        private readonly Insets m_CellInsets = new Insets();
        public Insets CellInsets { get { return m_CellInsets; } }
    }

    public class UltraGridBand
    {
        private readonly ColumnsCollection m_Columns;
        private readonly UltraGridOverride m_Override = new UltraGridOverride();
        private readonly CardSettings m_CardSettings = new CardSettings();
        private readonly RowLayoutsCollection m_RowLayouts = new RowLayoutsCollection();
        /// <summary>
        /// parentIndex is ignored, so every band here is a root band; Infragistics uses it to link
        /// a band to its parent band.
        /// </summary>
        public UltraGridBand(string key, int parentIndex) { Key = key; m_Columns = new ColumnsCollection(this); }
        public string Key { get; set; }
        public int Index { get { return Layout == null ? -1 : Layout.Bands.Cast().IndexOf(this); } }
        public UltraGridLayout Layout { get; internal set; }
        public ColumnsCollection Columns { get { return m_Columns; } }
        public UltraGridOverride Override { get { return m_Override; } }
        public CardSettings CardSettings { get { return m_CardSettings; } }
        public RowLayoutsCollection RowLayouts { get { return m_RowLayouts; } }
        public bool CardView { get; set; }
        public int ColHeaderLines { get; set; } = 1;
        public bool Hidden { get; set; }
        public RowLayoutStyle RowLayoutStyle { get; set; }
        public string Caption { get; set; }
        public bool HeaderVisible { get; set; }
        private readonly ColumnFiltersCollection m_ColumnFilters = new ColumnFiltersCollection();
        public ColumnFiltersCollection ColumnFilters { get { return m_ColumnFilters; } }
        private readonly BandHeader m_Header = new BandHeader();
        public BandHeader Header { get { return m_Header; } }
    }

    public class BandHeader : HeaderBase { }

    public enum FilterComparisionOperator { Equals = 0, NotEquals = 1, LessThan = 2, LessThanOrEqualTo = 3, GreaterThan = 4, GreaterThanOrEqualTo = 5, Like = 6, Match = 7, StartsWith = 8, Contains = 9, EndsWith = 10 }

    public class FilterCondition
    {
        public FilterCondition(FilterComparisionOperator comparisionOperator, object compareValue) { ComparisionOperator = comparisionOperator; CompareValue = compareValue; }
        public FilterComparisionOperator ComparisionOperator { get; private set; }
        public object CompareValue { get; private set; }
        /// <summary>Text comparisons ignore case, as the grid's filter row does.</summary>
        internal bool Matches(object value)
        {
            string a = value == null || value is DBNull ? string.Empty : value.ToString(), b = CompareValue == null ? string.Empty : CompareValue.ToString();
            var c = StringComparison.CurrentCultureIgnoreCase;
            switch (ComparisionOperator)
            {
                case FilterComparisionOperator.Equals: return string.Equals(a, b, c);
                case FilterComparisionOperator.NotEquals: return !string.Equals(a, b, c);
                case FilterComparisionOperator.StartsWith: return a.StartsWith(b, c);
                case FilterComparisionOperator.EndsWith: return a.EndsWith(b, c);
                case FilterComparisionOperator.Contains: return a.IndexOf(b, c) >= 0;
                // The ordering operators, Like and Match fall here and let every value through,
                // and every test compares text. Infragistics compares numbers and dates by value
                // and evaluates the patterns.
                default: return true;
            }
        }
    }

    public class FilterConditionsCollection : IEnumerable
    {
        private readonly List<FilterCondition> m_Items = new List<FilterCondition>();
        public int Count { get { return m_Items.Count; } }
        public FilterCondition Add(FilterComparisionOperator comparisionOperator, object compareValue) { var f = new FilterCondition(comparisionOperator, compareValue); m_Items.Add(f); return f; }
        public void Clear() { m_Items.Clear(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class ColumnFilter
    {
        private readonly FilterConditionsCollection m_Conditions = new FilterConditionsCollection();
        internal ColumnFilter(string key) { Key = key; }
        public string Key { get; private set; }
        public FilterConditionsCollection FilterConditions { get { return m_Conditions; } }
    }

    public class ColumnFiltersCollection : IEnumerable
    {
        private readonly Dictionary<string, ColumnFilter> m_Items = new Dictionary<string, ColumnFilter>(StringComparer.OrdinalIgnoreCase);
        public ColumnFilter this[string key] { get { ColumnFilter f; if (!m_Items.TryGetValue(key, out f)) m_Items[key] = f = new ColumnFilter(key); return f; } }
        public IEnumerator GetEnumerator() { return m_Items.Values.GetEnumerator(); }
    }

    internal static class EnumerableExt
    {
        internal static List<UltraGridBand> Cast(this BandsCollection b) { var l = new List<UltraGridBand>(); foreach (UltraGridBand x in b) l.Add(x); return l; }
    }

    public class ColumnsCollection : IEnumerable
    {
        private readonly List<UltraGridColumn> m_Items = new List<UltraGridColumn>();
        private readonly UltraGridBand m_Band;
        internal ColumnsCollection(UltraGridBand band) { m_Band = band; }
        public int Count { get { return m_Items.Count; } }
        public UltraGridColumn this[int index] { get { return m_Items[index]; } }
        public UltraGridColumn this[string key]
        {
            get
            {
                var c = m_Items.Find(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase));
                if (c == null) throw new ArgumentException("Key not found: " + key, "key");
                return c;
            }
        }
        public bool Exists(string key) { return m_Items.Exists(x => string.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase)); }
        public bool Contains(string key) { return Exists(key); }
        public bool Contains(UltraGridColumn column) { return m_Items.Contains(column); }
        public UltraGridColumn Add(string key) { return Add(key, key); }
        public UltraGridColumn Add(string key, string caption) { var c = new UltraGridColumn(key); c.Header.Caption = caption; Add(c); return c; }
        internal void Add(UltraGridColumn c) { c.Band = m_Band; m_Items.Add(c); }
        public void AddRange(object[] columns) { foreach (UltraGridColumn c in columns) Add(c); }
        public void Remove(UltraGridColumn column) { m_Items.Remove(column); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class HeaderBase
    {
        private AppearanceBase m_Appearance;
        private string m_Caption;
        internal UltraGridColumn OwnerColumn;
        public AppearanceBase Appearance { get { return Ap.Get(ref m_Appearance); } set { m_Appearance = value; } }
        public string Caption { get { return m_Caption ?? (OwnerColumn == null ? null : OwnerColumn.Key); } set { m_Caption = value; } }
        public int VisiblePosition { get; set; }
        public object Editor { get; set; }
        public string ToolTipText { get; set; }
        public UltraGridColumn Column { get { return OwnerColumn; } }
    }

    public class ColumnHeader : HeaderBase { }

    public class UltraGridColumn
    {
        private readonly ColumnHeader m_Header = new ColumnHeader();
        private AppearanceBase m_CellAppearance;
        private RowLayoutColumnInfo m_RowLayoutColumnInfo;
        public UltraGridColumn(string key) { Key = key; m_Header.OwnerColumn = this; Width = 100; }
        public UltraGridColumn(string key, int index, bool sortIndicatorAscending) : this(key) { }
        public UltraGridColumn(string key, int index, object valueList, int sortIndex, SortIndicator sortIndicator, bool hidden) : this(key) { Hidden = hidden; SortIndicator = sortIndicator; }
        public string Key { get; set; }
        public UltraGridBand Band { get; internal set; }
        public int Index { get { return Band == null ? -1 : IndexIn(Band.Columns); } }
        private int IndexIn(ColumnsCollection cols) { int i = 0; foreach (UltraGridColumn c in cols) { if (c == this) return i; i++; } return -1; }
        internal PropertyDescriptor Descriptor;
        public ColumnHeader Header { get { return m_Header; } }
        public AppearanceBase CellAppearance { get { return Ap.Get(ref m_CellAppearance); } set { m_CellAppearance = value; } }
        public RowLayoutColumnInfo RowLayoutColumnInfo { get { return m_RowLayoutColumnInfo ?? (m_RowLayoutColumnInfo = new RowLayoutColumnInfo(RowLayoutColumnInfoContext.Column, Key)); } }
        /// <summary>
        /// Width, MinWidth, Hidden and the header's VisiblePosition and Caption are only stored;
        /// nothing here copies them to the DataGridView's columns, whereas Infragistics sizes,
        /// hides, orders and titles its columns by them.
        /// </summary>
        public int Width { get; set; }
        public int MinWidth { get; set; }
        public bool Hidden { get; set; }
        /// <summary>
        /// CellActivation, Style, SortIndicator, Format and MaskInput are also only stored, so here
        /// they neither lock, restyle, sort nor format cells, as Infragistics does.
        /// </summary>
        public Activation CellActivation { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public ColumnStyle Style { get; set; }
        public DefaultableBoolean AllowRowFiltering { get; set; }
        public FilterOperandStyle FilterOperandStyle { get; set; }
        public SortIndicator SortIndicator { get; set; }
        public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }
        public Nullable Nullable { get; set; }
        public InvalidValueBehavior InvalidValueBehavior { get; set; }
        public string Format { get; set; }
        public string MaskInput { get; set; }
        public string NullText { get; set; }
        public object ValueList { get; set; }
        public DefaultableBoolean CellMultiLine { get; set; }
        public object DefaultCellValue { get; set; }
        public Type DataType { get { return Descriptor == null ? typeof(string) : Descriptor.PropertyType; } }
        public object Tag { get; set; }
    }

    public class UltraGridCell
    {
        private AppearanceBase m_Appearance;
        private object m_Value;
        internal UltraGridCell(UltraGridRow row, UltraGridColumn column) { Row = row; Column = column; }
        public UltraGridRow Row { get; private set; }
        public UltraGridColumn Column { get; private set; }
        public AppearanceBase Appearance { get { return Ap.Get(ref m_Appearance); } set { m_Appearance = value; } }
        /// <summary>
        /// A cell's Activation, ToolTipText and Selected are only stored here; Infragistics locks
        /// the cell, shows the tip and selects the cell by them.
        /// </summary>
        public Activation Activation { get; set; }
        public string ToolTipText { get; set; }
        public bool Selected { get; set; }
        public object Tag { get; set; }
        public bool Activated { get { return Row.Owner != null && Row.Owner is UltraGrid && ((UltraGrid)Row.Owner).ActiveCell == this; } }
        /// <summary>The bound item's value for this column, written back to the item when set.</summary>
        public object Value
        {
            get
            {
                var o = Row.ListObject;
                var drv = o as System.Data.DataRowView;
                if (drv != null && drv.Row.Table.Columns.Contains(Column.Key)) return drv.Row[Column.Key];
                if (Column.Descriptor != null && o != null) return Column.Descriptor.GetValue(o);
                return m_Value;
            }
            set
            {
                var o = Row.ListObject;
                var drv = o as System.Data.DataRowView;
                if (drv != null && drv.Row.Table.Columns.Contains(Column.Key)) drv.Row[Column.Key] = value ?? DBNull.Value;
                else if (Column.Descriptor != null && o != null && !Column.Descriptor.IsReadOnly) Column.Descriptor.SetValue(o, value);
                else m_Value = value;
            }
        }
        public string Text { get { var v = Value; return v == null || v is DBNull ? string.Empty : v.ToString(); } }
        /// <summary>
        /// Does nothing here, so Activated never turns true through it; Infragistics makes the cell
        /// the grid's active cell.
        /// </summary>
        public void Activate() { }
    }

    public class CellsCollection : IEnumerable
    {
        private readonly UltraGridRow m_Row;
        private readonly Dictionary<UltraGridColumn, UltraGridCell> m_Cells = new Dictionary<UltraGridColumn, UltraGridCell>();
        internal CellsCollection(UltraGridRow row) { m_Row = row; }
        public int Count { get { return m_Row.Band.Columns.Count; } }
        public UltraGridCell this[UltraGridColumn column]
        {
            get { UltraGridCell c; if (!m_Cells.TryGetValue(column, out c)) m_Cells[column] = c = new UltraGridCell(m_Row, column); return c; }
        }
        public UltraGridCell this[string key] { get { return this[m_Row.Band.Columns[key]]; } }
        public UltraGridCell this[int index] { get { return this[m_Row.Band.Columns[index]]; } }
        public bool Exists(string key) { return m_Row.Band.Columns.Exists(key); }
        public CellEnumerator GetEnumerator() { var l = new List<UltraGridCell>(); foreach (UltraGridColumn c in m_Row.Band.Columns) l.Add(this[c]); return new CellEnumerator(l); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class UltraGridRow
    {
        private AppearanceBase m_Appearance;
        private CellsCollection m_Cells;
        internal IGridOwner Owner;
        internal UltraGridRow(IGridOwner owner, UltraGridBand band, object listObject, int listIndex) { Owner = owner; Band = band; ListObject = listObject; ListIndex = listIndex; }
        public UltraGridBand Band { get; private set; }
        public object ListObject { get; private set; }
        public int ListIndex { get; private set; }
        public int Index { get { return Owner == null ? -1 : Owner.Rows.IndexOf(this); } }
        public CellsCollection Cells { get { return m_Cells ?? (m_Cells = new CellsCollection(this)); } }
        public AppearanceBase Appearance { get { return Ap.Get(ref m_Appearance); } set { m_Appearance = value; } }
        /// <summary>
        /// A row's ToolTipText, Hidden and Height are only stored; the DataGridView row keeps its
        /// own tip, visibility and height, unlike in Infragistics.
        /// </summary>
        public string ToolTipText { get; set; }
        public bool Hidden { get; set; }
        /// <summary>
        /// Always true here, because this stub makes no group-by or other non-data rows;
        /// Infragistics gives false for those rows.
        /// </summary>
        public bool IsDataRow { get { return true; } }
        /// <summary>Out when a cell fails a condition of its column's filter (conditions of one column are and-ed).</summary>
        public bool IsFilteredOut
        {
            get
            {
                foreach (ColumnFilter f in Band.ColumnFilters)
                    if (Band.Columns.Exists(f.Key))
                        foreach (FilterCondition c in f.FilterConditions)
                            if (!c.Matches(Cells[f.Key].Value)) return true;
                return false;
            }
        }
        /// <summary>
        /// Fixed false, because this stub makes no add-row or template add-row; Infragistics
        /// reports true for those rows.
        /// </summary>
        public bool IsAddRow { get { return false; } }
        public bool IsTemplateAddRow { get { return false; } }
        public bool IsActiveRow { get { return Owner != null && Owner.ActiveRow == this; } }
        public object Tag { get; set; }
        public int Height { get; set; }
        public bool Selected
        {
            get { return Owner != null && Owner.IsSelected(this); }
            set { if (Owner != null) Owner.SetSelected(this, value); }
        }
        public bool Activate() { if (Owner != null) Owner.ActiveRow = this; return true; }
        /// <summary>
        /// Does nothing here; Infragistics repaints the row.
        /// </summary>
        public void Refresh() { }
        public bool Delete() { return Delete(true); }
        /// <summary>
        /// displayPrompt is dropped. The row reaches BeforeRowsDeleted with DisplayPromptMsg false,
        /// and UltraCombo refuses the delete and returns false. Infragistics asks the user first
        /// when displayPrompt is true.
        /// </summary>
        public bool Delete(bool displayPrompt) { return Owner != null && Owner.DeleteRow(this); }
    }

    public class RowsCollection : IEnumerable
    {
        private readonly List<UltraGridRow> m_Items = new List<UltraGridRow>();
        public int Count { get { return m_Items.Count; } }
        public UltraGridRow this[int index] { get { return m_Items[index]; } }
        public int IndexOf(UltraGridRow row) { return m_Items.IndexOf(row); }
        public bool Contains(UltraGridRow row) { return m_Items.Contains(row); }
        /// <summary>
        /// Filters are evaluated only on request, through IsFilteredOut and this count. The
        /// DataGridView still shows filtered-out rows, whereas Infragistics hides them.
        /// </summary>
        public int FilteredInRowCount { get { return m_Items.FindAll(r => !r.IsFilteredOut).Count; } }
        internal void Clear() { m_Items.Clear(); }
        internal void AddRow(UltraGridRow row) { m_Items.Add(row); }
        internal void RemoveRow(UltraGridRow row) { m_Items.Remove(row); }
        /// <summary>
        /// Does nothing here, so InitializeRow is not raised again. Infragistics repaints, reloads
        /// or re-raises InitializeRow for the rows, depending on the argument.
        /// </summary>
        public void Refresh(object refreshRow) { }
        public RowEnumerator GetEnumerator() { return new RowEnumerator(m_Items.ToArray()); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class RowEnumerator : IEnumerator
    {
        private readonly IList<UltraGridRow> m_Items; private int m_Index = -1;
        internal RowEnumerator(IList<UltraGridRow> items) { m_Items = items; }
        public UltraGridRow Current { get { return m_Items[m_Index]; } }
        object IEnumerator.Current { get { return Current; } }
        public bool MoveNext() { return ++m_Index < m_Items.Count; }
        public void Reset() { m_Index = -1; }
    }

    public class CellEnumerator : IEnumerator
    {
        private readonly IList<UltraGridCell> m_Items; private int m_Index = -1;
        internal CellEnumerator(IList<UltraGridCell> items) { m_Items = items; }
        public UltraGridCell Current { get { return m_Items[m_Index]; } }
        object IEnumerator.Current { get { return Current; } }
        public bool MoveNext() { return ++m_Index < m_Items.Count; }
        public void Reset() { m_Index = -1; }
    }

    public class SelectedRowsCollection : IEnumerable
    {
        private readonly List<UltraGridRow> m_Items = new List<UltraGridRow>();
        public int Count { get { return m_Items.Count; } }
        public UltraGridRow this[int index] { get { return m_Items[index]; } }
        public bool Contains(UltraGridRow row) { return m_Items.Contains(row); }
        /// <summary>
        /// Adding or removing here changes only this list, and the DataGridView's highlighted rows
        /// stay as they were, whereas Infragistics shows the row as selected.
        /// </summary>
        public void Add(UltraGridRow row) { if (!m_Items.Contains(row)) m_Items.Add(row); }
        public void AddRange(UltraGridRow[] rows) { foreach (var r in rows) Add(r); }
        public void Remove(UltraGridRow row) { m_Items.Remove(row); }
        public void Clear() { m_Items.Clear(); }
        internal UltraGridRow[] All { get { return m_Items.ToArray(); } }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class SelectedCellsCollection : IEnumerable
    {
        private readonly List<UltraGridCell> m_Items = new List<UltraGridCell>();
        public int Count { get { return m_Items.Count; } }
        public UltraGridCell this[int index] { get { return m_Items[index]; } }
        public void Add(UltraGridCell cell) { m_Items.Add(cell); }
        public void Clear() { m_Items.Clear(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class SelectedColsCollection : IEnumerable
    {
        private readonly List<ColumnHeader> m_Items = new List<ColumnHeader>();
        public int Count { get { return m_Items.Count; } }
        public ColumnHeader this[int index] { get { return m_Items[index]; } }
        public void Add(ColumnHeader header) { m_Items.Add(header); }
        public void Clear() { m_Items.Clear(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class Selected
    {
        private readonly SelectedRowsCollection m_Rows = new SelectedRowsCollection();
        private readonly SelectedCellsCollection m_Cells = new SelectedCellsCollection();
        private readonly SelectedColsCollection m_Columns = new SelectedColsCollection();
        public SelectedRowsCollection Rows { get { return m_Rows; } }
        public SelectedCellsCollection Cells { get { return m_Cells; } }
        public SelectedColsCollection Columns { get { return m_Columns; } }
    }

    // ---- event args ---------------------------------------------------------------------------
    public class InitializeLayoutEventArgs : EventArgs
    {
        public InitializeLayoutEventArgs(UltraGridLayout layout) { Layout = layout; }
        public UltraGridLayout Layout { get; private set; }
    }
    public class InitializeRowEventArgs : EventArgs
    {
        /// <summary>
        /// reInitialize is dropped, so handlers cannot tell a repeat InitializeRow from the first
        /// one. The binder raises a repeat when a bound item changes, and Infragistics exposes the
        /// flag as ReInitialize.
        /// </summary>
        public InitializeRowEventArgs(UltraGridRow row, bool reInitialize) { Row = row; }
        public UltraGridRow Row { get; private set; }
    }
    public class RowSelectedEventArgs : EventArgs
    {
        public RowSelectedEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; private set; }
    }
    public class AfterSelectChangeEventArgs : EventArgs
    {
        public AfterSelectChangeEventArgs(Type type) { Type = type; }
        public Type Type { get; private set; }
    }
    public class BeforeRowsDeletedEventArgs : CancelEventArgs
    {
        public BeforeRowsDeletedEventArgs(UltraGridRow[] rows, bool displayPromptMsg) { Rows = rows; DisplayPromptMsg = displayPromptMsg; }
        public UltraGridRow[] Rows { get; private set; }
        public bool DisplayPromptMsg { get; set; }
    }
    public class BeforeCellUpdateEventArgs : CancelEventArgs
    {
        public BeforeCellUpdateEventArgs(UltraGridCell cell, object newValue) { Cell = cell; NewValue = newValue; }
        public UltraGridCell Cell { get; private set; }
        public object NewValue { get; private set; }
    }
    public class AfterRowFilterChangedEventArgs : EventArgs
    {
        public AfterRowFilterChangedEventArgs(UltraGridColumn column) { Column = column; }
        public UltraGridColumn Column { get; private set; }
    }
    public class DataErrorInfo
    {
        public DataErrorInfo(Exception exception, object invalidValue, UltraGridRow row, UltraGridCell cell, DataErrorSource source, string errorText)
        { Exception = exception; InvalidValue = invalidValue; Row = row; Cell = cell; Source = source; ErrorText = errorText; }
        public Exception Exception { get; private set; }
        public object InvalidValue { get; private set; }
        public UltraGridRow Row { get; private set; }
        public UltraGridCell Cell { get; private set; }
        public DataErrorSource Source { get; private set; }
        public string ErrorText { get; private set; }
    }
    public class MaskErrorInfo
    {
        public bool CancelBeep { get; set; }
        public string InvalidText { get; set; }
    }
    public class ErrorEventArgs : CancelEventArgs
    {
        public ErrorEventArgs(ErrorType errorType, string errorText, DataErrorInfo dataErrorInfo)
        { ErrorType = errorType; ErrorText = errorText; DataErrorInfo = dataErrorInfo; MaskErrorInfo = new MaskErrorInfo(); }
        public ErrorType ErrorType { get; private set; }
        public string ErrorText { get; set; }
        public DataErrorInfo DataErrorInfo { get; private set; }
        public MaskErrorInfo MaskErrorInfo { get; private set; }
    }

    // ---- binding shared by UltraGrid and UltraCombo -----------------------------------------

    internal interface IGridOwner
    {
        RowsCollection Rows { get; }
        UltraGridRow ActiveRow { get; set; }
        bool IsSelected(UltraGridRow row);
        void SetSelected(UltraGridRow row, bool selected);
        bool DeleteRow(UltraGridRow row);
    }

    /// <summary>Reads the bound list into band 0's columns and the rows, and follows the list's changes.</summary>
    internal sealed class GridBinder
    {
        private readonly IGridOwner m_Owner;
        private readonly UltraGridLayout m_Layout;
        private readonly RowsCollection m_Rows;
        private IBindingList m_Bound;
        internal IList List;
        internal Action<UltraGridLayout> InitializeLayout;
        internal Action<UltraGridRow> InitializeRow;
        internal Action RowsRebuilt;
        internal GridBinder(IGridOwner owner, UltraGridLayout layout, RowsCollection rows) { m_Owner = owner; m_Layout = layout; m_Rows = rows; }

        private object m_Source;
        private string m_Member;
        private System.Data.DataTable m_Parent;

        internal void Bind(object dataSource, string dataMember)
        {
            if (m_Bound != null) m_Bound.ListChanged -= OnListChanged;
            m_Bound = null; List = null;
            m_Source = dataSource; m_Member = dataMember;
            BindingResolver.CurrentChanged -= OnCurrentChanged;
            if (m_Parent != null) { m_Parent.RowChanged -= OnParentRowChanged; m_Parent = null; }
            if (dataSource == null) { m_Rows.Clear(); if (RowsRebuilt != null) RowsRebuilt(); return; }
            List = BindingResolver.GetList(dataSource, dataMember);
            if (List == null) { BindingResolver.RebindWhenTableAdded(dataSource, dataMember, () => Bind(dataSource, dataMember)); return; }
            var props = BindingResolver.GetItemProperties(List);
            if (m_Layout.Bands.Count == 0)
            {
                string key = !string.IsNullOrEmpty(dataMember) ? dataMember : List is ITypedList ? ((ITypedList)List).GetListName(null) : null;
                m_Layout.Bands.Add(new UltraGridBand(string.IsNullOrEmpty(key) ? "Band 0" : key, -1));
            }
            var band = m_Layout.Bands[0];
            foreach (PropertyDescriptor p in props)
            {
                // List-typed properties give no column and no child band here, so related lists
                // show nothing, while Infragistics adds them as child bands with their own rows.
                if (typeof(IList).IsAssignableFrom(p.PropertyType) && p.PropertyType != typeof(byte[])) continue; // child bands
                UltraGridColumn c = band.Columns.Exists(p.Name) ? band.Columns[p.Name] : null;
                if (c == null) { c = new UltraGridColumn(p.Name); c.Header.VisiblePosition = band.Columns.Count; band.Columns.Add(c); }
                c.Descriptor = p;
            }
            if (InitializeLayout != null) InitializeLayout(m_Layout);
            int dot = dataMember == null ? -1 : dataMember.IndexOf('.');
            if (dot > 0 && dataSource is System.Data.DataSet)
            {
                // A child list follows its parent table's current row, and the parent's first row once it has one.
                BindingResolver.CurrentChanged += OnCurrentChanged;
                m_Parent = ((System.Data.DataSet)dataSource).Tables[dataMember.Substring(0, dot)];
                m_Parent.RowChanged += OnParentRowChanged;
            }
            m_Bound = List as IBindingList;
            if (m_Bound != null) m_Bound.ListChanged += OnListChanged;
            Rebuild();
        }

        private void OnCurrentChanged(System.Data.DataSet ds, string table)
        {
            if (ds == m_Source && m_Member.StartsWith(table + ".", StringComparison.OrdinalIgnoreCase)) Bind(m_Source, m_Member);
        }
        private void OnParentRowChanged(object sender, System.Data.DataRowChangeEventArgs e)
        {
            if (e.Action == System.Data.DataRowAction.Add && List != null && List.Count == 0) Bind(m_Source, m_Member);
        }

        private void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemChanged && e.NewIndex >= 0 && e.NewIndex < m_Rows.Count)
            {
                if (InitializeRow != null) InitializeRow(m_Rows[e.NewIndex]);
                return;
            }
            Rebuild();
        }

        internal void Rebuild()
        {
            var active = m_Owner.ActiveRow;
            m_Rows.Clear();
            if (List != null)
            {
                var band = m_Layout.Bands[0];
                for (int i = 0; i < List.Count; i++)
                {
                    var row = new UltraGridRow(m_Owner, band, List[i], i);
                    m_Rows.AddRow(row);
                    if (InitializeRow != null) InitializeRow(row);
                }
            }
            if (RowsRebuilt != null) RowsRebuilt();
        }
    }

    /// <summary>The grid: a DataGridView showing the bound list, with the Infragistics layout and rows.</summary>
    public class UltraGrid : DataGridView, IGridOwner, ISupportInitialize
    {
        private readonly UltraGridLayout m_Layout;
        private readonly RowsCollection m_Rows = new RowsCollection();
        private readonly Selected m_Selected = new Selected();
        private readonly GridBinder m_Binder;
        private object m_DataSource;
        private string m_DataMember = string.Empty;
        private UltraGridRow m_ActiveRow;
        private bool m_InInit;
        public UltraGrid()
        {
            m_Layout = new UltraGridLayout(this);
            m_Binder = new GridBinder(this, m_Layout, m_Rows)
            {
                InitializeLayout = l => OnInitializeLayout(new InitializeLayoutEventArgs(l)),
                InitializeRow = r => OnInitializeRow(new InitializeRowEventArgs(r, false)),
                RowsRebuilt = () => { m_Selected.Rows.Clear(); m_ActiveRow = null; if (IsDataSetMember && base.DataSource != m_Binder.List) base.DataSource = m_Binder.List; }
            };
            // The grid has no add-row unless the layout asks for one (AllowAddNew defaults to No).
            AllowUserToAddRows = false;
        }
        /// <summary>
        /// A member of a DataSet: the DataGridView shows the rows the binder resolved, as Mono's currency manager
        /// throws on a table the designer adds only at the DataSet's EndInit, after the grid's, and on a
        /// "Table.Relation" whose parent table has no rows yet; a throw there leaves the DataGridView unable to bind.
        /// </summary>
        private bool IsDataSetMember { get { return m_DataSource is System.Data.DataSet && m_DataMember.Length > 0; } }
        public UltraGridLayout DisplayLayout { get { return m_Layout; } }
        public new RowsCollection Rows { get { return m_Rows; } }
        public new Selected Selected { get { return m_Selected; } }
        public DefaultableBoolean UseOsThemes { get; set; }
        public new object DataSource { get { return m_DataSource; } set { m_DataSource = value; Rebind(); } }
        public new string DataMember { get { return m_DataMember; } set { m_DataMember = value ?? string.Empty; Rebind(); } }
        private void Rebind()
        {
            if (m_InInit) return;
            m_Binder.Bind(m_DataSource, m_DataMember);
            if (IsDataSetMember) return;
            try { base.DataMember = m_DataMember; base.DataSource = m_DataSource; } catch (Exception) { }
        }
        public UltraGridRow ActiveRow
        {
            get { return m_ActiveRow; }
            // Setting ActiveRow does not move the DataGridView's current row, so the highlighted
            // row can differ from ActiveRow, unlike Infragistics, which shows the active row.
            set
            {
                if (m_ActiveRow == value) return;
                m_ActiveRow = value;
                if (value != null) BindingResolver.SetCurrent(m_DataSource, m_DataMember, value.ListObject);
                OnAfterRowActivate(EventArgs.Empty);
            }
        }
        internal UltraGridCell ActiveCell { get; set; }
        bool IGridOwner.IsSelected(UltraGridRow row) { return m_Selected.Rows.Contains(row); }
        void IGridOwner.SetSelected(UltraGridRow row, bool selected)
        {
            if (selected == m_Selected.Rows.Contains(row)) return;
            if (selected) m_Selected.Rows.Add(row); else m_Selected.Rows.Remove(row);
            OnAfterSelectChange(new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
        }
        bool IGridOwner.DeleteRow(UltraGridRow row) { return DeleteRows(new[] { row }, false); }
        /// <summary>Deletes the selected rows from the bound list after BeforeRowsDeleted, as the Delete key would.</summary>
        public bool DeleteSelectedRows() { return DeleteSelectedRows(true); }
        public bool DeleteSelectedRows(bool displayPrompt) { return DeleteRows(m_Selected.Rows.All, displayPrompt); }
        private bool DeleteRows(UltraGridRow[] rows, bool displayPrompt)
        {
            if (rows.Length == 0) return false;
            // DisplayPromptMsg only reaches the BeforeRowsDeleted handlers; this stub never asks
            // the user, whereas Infragistics shows a confirmation when the flag is still true
            // after the event.
            var e = new BeforeRowsDeletedEventArgs(rows, displayPrompt);
            OnBeforeRowsDeleted(e);
            if (e.Cancel) return false;
            foreach (var r in rows)
            {
                var drv = r.ListObject as System.Data.DataRowView;
                if (drv != null) drv.Delete();
                else if (m_Binder.List != null && !m_Binder.List.IsFixedSize) m_Binder.List.Remove(r.ListObject);
                m_Rows.RemoveRow(r);
            }
            m_Selected.Rows.Clear();
            return true;
        }
        public void UpdateData() { if (m_Binder.List is System.Data.DataView) foreach (System.Data.DataRowView v in (System.Data.DataView)m_Binder.List) v.EndEdit(); }

        public event EventHandler<InitializeLayoutEventArgs> InitializeLayout;
        public event EventHandler<InitializeRowEventArgs> InitializeRow;
        public event EventHandler<AfterSelectChangeEventArgs> AfterSelectChange;
        public event EventHandler AfterRowActivate;
        /// <summary>
        /// AfterRowFilterChanged, MouseEnterElement and MouseLeaveElement are never raised by this
        /// stub, even when ColumnFilters change; Infragistics raises them as filters change and as
        /// the mouse moves over elements.
        /// </summary>
        public event EventHandler<AfterRowFilterChangedEventArgs> AfterRowFilterChanged;
        public event EventHandler<BeforeCellUpdateEventArgs> BeforeCellUpdate;
        public event EventHandler<BeforeRowsDeletedEventArgs> BeforeRowsDeleted;
        public event EventHandler<ErrorEventArgs> Error;
        public event UIElementEventHandler MouseEnterElement;
        public event UIElementEventHandler MouseLeaveElement;
        protected virtual void OnInitializeLayout(InitializeLayoutEventArgs e) { if (InitializeLayout != null) InitializeLayout(this, e); }
        protected virtual void OnInitializeRow(InitializeRowEventArgs e) { if (InitializeRow != null) InitializeRow(this, e); }
        protected virtual void OnAfterSelectChange(AfterSelectChangeEventArgs e) { if (AfterSelectChange != null) AfterSelectChange(this, e); }
        protected virtual void OnAfterRowActivate(EventArgs e) { if (AfterRowActivate != null) AfterRowActivate(this, e); }
        protected virtual void OnBeforeCellUpdate(BeforeCellUpdateEventArgs e) { if (BeforeCellUpdate != null) BeforeCellUpdate(this, e); }
        protected virtual void OnBeforeRowsDeleted(BeforeRowsDeletedEventArgs e) { if (BeforeRowsDeleted != null) BeforeRowsDeleted(this, e); }
        protected virtual void OnError(ErrorEventArgs e) { if (Error != null) Error(this, e); }
        protected virtual void OnMouseEnterElement(UIElementEventArgs e) { if (MouseEnterElement != null) MouseEnterElement(this, e); }
        protected virtual void OnMouseLeaveElement(UIElementEventArgs e) { if (MouseLeaveElement != null) MouseLeaveElement(this, e); }
        protected virtual void OnAfterRowFilterChanged(AfterRowFilterChangedEventArgs e) { if (AfterRowFilterChanged != null) AfterRowFilterChanged(this, e); }

        /// <summary>A click or move on the DataGridView selects and activates the matching row.</summary>
        protected override void OnSelectionChanged(EventArgs e)
        {
            base.OnSelectionChanged(e);
            var cur = CurrentRow;
            if (cur != null && cur.Index >= 0 && cur.Index < m_Rows.Count)
            {
                var row = m_Rows[cur.Index];
                m_Selected.Rows.Clear(); m_Selected.Rows.Add(row);
                OnAfterSelectChange(new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
                ActiveRow = row;
            }
        }
        /// <summary>An edit typed in the DataGridView goes through BeforeCellUpdate, which may cancel it.</summary>
        protected override void OnCellValidating(DataGridViewCellValidatingEventArgs e)
        {
            base.OnCellValidating(e);
            if (e.RowIndex < 0 || e.RowIndex >= m_Rows.Count || e.ColumnIndex < 0 || !IsCurrentCellDirty) return;
            var key = Columns[e.ColumnIndex].DataPropertyName;
            var band = m_Rows[e.RowIndex].Band;
            if (string.IsNullOrEmpty(key) || !band.Columns.Exists(key)) return;
            var args = new BeforeCellUpdateEventArgs(m_Rows[e.RowIndex].Cells[key], e.FormattedValue);
            OnBeforeCellUpdate(args);
            if (args.Cancel) { e.Cancel = true; CancelEdit(); }
        }
        /// <summary>The Delete key in the DataGridView deletes the selected rows as DeleteSelectedRows does.</summary>
        protected override void OnUserDeletingRow(DataGridViewRowCancelEventArgs e)
        {
            base.OnUserDeletingRow(e);
            e.Cancel = true;
            DeleteSelectedRows();
        }
        protected override void OnDataError(bool displayErrorDialogIfNoHandler, DataGridViewDataErrorEventArgs e)
        {
            // No message is shown, whether or not a handler cancels, and Cell and InvalidValue
            // always come as null, whereas Infragistics shows its error message unless the event
            // is cancelled and names the failing cell.
            var err = new ErrorEventArgs(ErrorType.Data, e.Exception == null ? string.Empty : e.Exception.Message,
                new DataErrorInfo(e.Exception, null, e.RowIndex >= 0 && e.RowIndex < m_Rows.Count ? m_Rows[e.RowIndex] : null, null, DataErrorSource.CellUpdate, null));
            OnError(err);
            e.ThrowException = false;
        }
        void ISupportInitialize.BeginInit() { m_InInit = true; }
        void ISupportInitialize.EndInit() { m_InInit = false; if (m_DataSource != null) Rebind(); }
    }


    /// <summary>A combo whose drop-down list is a grid of the bound rows; Value is the ValueMember of the selected row.</summary>
    public class UltraCombo : ComboBox, ISupportInitialize, IGridOwner
    {
        private readonly UltraGridLayout m_Layout;
        private readonly RowsCollection m_Rows = new RowsCollection();
        private readonly GridBinder m_Binder;
        private readonly EditorButtonsCollection m_ButtonsRight = new EditorButtonsCollection();
        private object m_DataSource;
        private string m_DataMember = string.Empty;
        private UltraGridRow m_SelectedRow, m_ActiveRow;
        private UltraComboStyle m_DropDownStyle;
        private bool m_InInit, m_Syncing;
        private object m_LastValidValue;
        public UltraCombo()
        {
            m_Layout = new UltraGridLayout(this);
            m_Binder = new GridBinder(this, m_Layout, m_Rows)
            {
                InitializeLayout = l => OnInitializeLayout(new InitializeLayoutEventArgs(l)),
                InitializeRow = r => OnInitializeRow(new InitializeRowEventArgs(r, false)),
                RowsRebuilt = SyncItems
            };
        }
        public UltraGridLayout DisplayLayout { get { return m_Layout; } }
        public RowsCollection Rows { get { return m_Rows; } }
        /// <summary>
        /// Buttons here are never drawn and EditorButtonClick is never raised, unlike Infragistics.
        /// </summary>
        public EditorButtonsCollection ButtonsRight { get { return m_ButtonsRight; } }
        public bool LimitToList { get; set; }
        /// <summary>
        /// Hides ComboBox.AutoCompleteMode and is only stored, so no completion is offered, whereas
        /// Infragistics completes typed text according to it.
        /// </summary>
        public new AutoCompleteMode AutoCompleteMode { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public new UltraComboStyle DropDownStyle
        {
            get { return m_DropDownStyle; }
            set { m_DropDownStyle = value; base.DropDownStyle = value == UltraComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }
        public new object DataSource { get { return m_DataSource; } set { m_DataSource = value; Rebind(); } }
        public new string DataMember { get { return m_DataMember; } set { m_DataMember = value ?? string.Empty; Rebind(); } }
        public new string DisplayMember { get; set; }
        public new string ValueMember { get; set; }
        private void Rebind() { if (!m_InInit) m_Binder.Bind(m_DataSource, m_DataMember); }
        public UltraGridRow ActiveRow { get { return m_ActiveRow; } set { m_ActiveRow = value; } }
        /// <summary>Selecting a row shows its DisplayMember text and raises RowSelected.</summary>
        public UltraGridRow SelectedRow
        {
            get { return m_SelectedRow; }
            set
            {
                if (m_SelectedRow == value) return;
                m_SelectedRow = value; m_ActiveRow = value;
                if (value != null) m_LastValidValue = Value;
                m_Syncing = true;
                try { base.SelectedIndex = value == null ? -1 : m_Rows.IndexOf(value); } finally { m_Syncing = false; }
                OnRowSelected(new RowSelectedEventArgs(value));
            }
        }
        public object Value
        {
            get
            {
                if (m_SelectedRow == null) return string.IsNullOrEmpty(Text) ? null : Text;
                return CellOf(m_SelectedRow, string.IsNullOrEmpty(ValueMember) ? DisplayMember : ValueMember);
            }
            set
            {
                foreach (UltraGridRow r in m_Rows)
                    if (Equals(CellOf(r, ValueMember), value) || (value != null && Equals(CellOf(r, DisplayMember), value.ToString())))
                    { SelectedRow = r; return; }
                SelectedRow = null;
                Text = value == null ? string.Empty : value.ToString();
            }
        }
        private static object CellOf(UltraGridRow row, string member)
        {
            if (string.IsNullOrEmpty(member) || !row.Band.Columns.Exists(member)) return row.ListObject;
            return row.Cells[member].Value;
        }
        bool IGridOwner.IsSelected(UltraGridRow row) { return m_SelectedRow == row; }
        void IGridOwner.SetSelected(UltraGridRow row, bool selected) { if (selected) SelectedRow = row; else if (m_SelectedRow == row) SelectedRow = null; }
        bool IGridOwner.DeleteRow(UltraGridRow row) { return false; }

        /// <summary>The shown list mirrors the rows' DisplayMember texts.</summary>
        private void SyncItems()
        {
            m_Syncing = true;
            try
            {
                var keep = m_SelectedRow == null ? -1 : m_SelectedRow.ListIndex;
                base.Items.Clear();
                // The drop-down is the ComboBox's own single list of DisplayMember texts, not the
                // multi-column grid of Infragistics, so DisplayLayout's column settings never
                // show.
                foreach (UltraGridRow r in m_Rows) { var v = CellOf(r, DisplayMember); base.Items.Add(v == null ? string.Empty : v.ToString()); }
                m_SelectedRow = keep >= 0 && keep < m_Rows.Count ? m_Rows[keep] : null;
                base.SelectedIndex = m_SelectedRow == null ? -1 : keep;
            }
            finally { m_Syncing = false; }
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (!m_Syncing) SelectedRow = base.SelectedIndex >= 0 && base.SelectedIndex < m_Rows.Count ? m_Rows[base.SelectedIndex] : null;
        }
        /// <summary>With LimitToList, text matching no row raises ItemNotInList when the control is validated.</summary>
        protected override void OnValidating(CancelEventArgs e)
        {
            base.OnValidating(e);
            if (!LimitToList || string.IsNullOrEmpty(Text)) return;
            foreach (UltraGridRow r in m_Rows) { var v = CellOf(r, DisplayMember); if (v != null && v.ToString() == Text) return; }
            var args = new ValidationErrorEventArgs(Text, m_LastValidValue);
            if (ItemNotInList != null) ItemNotInList(this, args);
            if (args.RetainFocus) e.Cancel = true;
        }

        public event EventHandler<InitializeLayoutEventArgs> InitializeLayout;
        public event EventHandler<InitializeRowEventArgs> InitializeRow;
        public event EventHandler<RowSelectedEventArgs> RowSelected;
        public event EventHandler<ValidationErrorEventArgs> ItemNotInList;
        public event EventHandler<EditorButtonEventArgs> EditorButtonClick;
        public event EventHandler ValueChanged;
        public event UIElementEventHandler MouseEnterElement;
        public event UIElementEventHandler MouseLeaveElement;
        protected virtual void OnInitializeLayout(InitializeLayoutEventArgs e) { if (InitializeLayout != null) InitializeLayout(this, e); }
        protected virtual void OnInitializeRow(InitializeRowEventArgs e) { if (InitializeRow != null) InitializeRow(this, e); }
        protected virtual void OnRowSelected(RowSelectedEventArgs e) { if (RowSelected != null) RowSelected(this, e); if (ValueChanged != null) ValueChanged(this, EventArgs.Empty); }
        protected virtual void OnMouseEnterElement(UIElementEventArgs e) { if (MouseEnterElement != null) MouseEnterElement(this, e); }
        protected virtual void OnMouseLeaveElement(UIElementEventArgs e) { if (MouseLeaveElement != null) MouseLeaveElement(this, e); }
        public virtual void BeginInit() { m_InInit = true; }
        public virtual void EndInit() { m_InInit = false; if (m_DataSource != null) Rebind(); }
    }
}
