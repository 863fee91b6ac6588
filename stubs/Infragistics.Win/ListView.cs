// Stand-in for Infragistics Windows Forms (Infragistics.Win.UltraWinListView): a ListView holding
// UltraListViewItems (each shown as a plain ListViewItem, its sub-items in the details view's columns),
// sub-item columns, check states and selection (ItemSelectionChanged after a change of SelectedItems made from code,
// and once for the selection a user's click or key leaves).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    /// <summary>
    /// Each UltraListViewItem is drawn as one Windows Forms ListViewItem whose Tag points back at
    /// it. Mirror redraws one row and Rebuild redraws every row after a value, item or column
    /// changes. The m_Syncing and m_SelectionSyncing flags stop check and selection changes made
    /// from code from coming back in through OnItemChecked and OnSelectedIndexChanged. A selection
    /// made by the user is copied into SelectedItems, and its event is raised through a BeginInvoke
    /// when the handle exists.
    /// </summary>
    public enum UltraListViewStyle { Details = 0, List = 1, Icons = 2, Tiles = 3, Thumbnails = 4 }
    public enum Sorting { None = 0, Ascending = 1, Descending = 2 }
    public enum SelectionType { Default = 0, None = 1, Single = 2, Extended = 3 }
    public enum AutoFitColumns { None = 0, ResizeAllColumns = 1 }
    [Flags] public enum ColumnAutoSizeMode { Default = 0, None = 1, Header = 2, VisibleItems = 4, AllItems = 8, AllItemsInView = 16, FillUntilUserResize = 32 }
    public enum CheckBoxStyle { None = 0, CheckBox = 1, RadioButton = 2 }
    public enum UltraListViewAction { None = 0, FitColumnsToItems = 1, SelectAll = 2 }

    public class UltraListViewColumnBase
    {
        public string Key { get; set; }
        public string Text { get; set; }
        public DefaultableBoolean AllowMoving { get; set; }
        public ColumnAutoSizeMode AutoSizeMode { get; set; }
        public Sorting Sorting { get; set; }
        public int Width { get; set; }
        public Type DataType { get; set; }
    }
    public class UltraListViewMainColumn : UltraListViewColumnBase { }
    public class UltraListViewSubItemColumn : UltraListViewColumnBase
    {
        public UltraListViewSubItemColumn() { }
        public UltraListViewSubItemColumn(string key) { Key = key; }
    }

    public class UltraListViewSubItem
    {
        private AppearanceBase m_Appearance;
        public UltraListViewSubItem() { }
        public UltraListViewSubItem(UltraListViewSubItemColumn column, object value) { Column = column; Value = value; }
        public UltraListViewSubItem(object value, AppearanceBase appearance) { Value = value; m_Appearance = appearance; }
        public UltraListViewSubItemColumn Column { get; internal set; }
        internal UltraListViewItem Item;
        private object m_Value;
        public object Value { get { return m_Value; } set { m_Value = value; if (Item != null && Item.ListView != null) Item.ListView.Mirror(Item); } }
        public string Text { get { return Value == null ? string.Empty : Value.ToString(); } }
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
    }

    public class UltraListViewItem
    {
        private AppearanceBase m_Appearance;
        private readonly List<UltraListViewSubItem> m_SubItems = new List<UltraListViewSubItem>();
        public UltraListViewItem() { }
        public UltraListViewItem(object value) { Value = value; Key = value == null ? null : value.ToString(); }
        public UltraListViewItem(object value, object[] subItemValues) : this(value)
        {
            if (subItemValues != null) foreach (var v in subItemValues) m_SubItems.Add(v as UltraListViewSubItem ?? new UltraListViewSubItem(null, v));
            foreach (var s in m_SubItems) s.Item = this;
        }
        public UltraListViewItem(object value, object[] subItemValues, AppearanceBase appearance) : this(value, subItemValues) { m_Appearance = appearance; }
        /// <summary>Makes the item the active and only selected one.</summary>
        public void Activate() { if (ListView != null) ListView.SelectedItems.SelectOnly(this); }
        public string Key { get; set; }
        private object m_Value;
        public object Value { get { return m_Value; } set { m_Value = value; if (ListView != null) ListView.Mirror(this); } }
        public object Tag { get; set; }
        public string Text { get { return Value == null ? string.Empty : Value.ToString(); } }
        public CheckState CheckState
        {
            get { return m_CheckState; }
            set { if (m_CheckState == value) return; m_CheckState = value; if (ListView != null) ListView.OnItemCheckStateChanged(this); }
        }
        private CheckState m_CheckState;
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public UltraListView ListView { get; internal set; }
        public int Index { get { return ListView == null ? -1 : ListView.Items.IndexOf(this); } }
        public bool IsSelected { get { return ListView != null && ListView.SelectedItems.Contains(this); } }
        /// <summary>One sub-item per sub-item column of the list view, made on first use.</summary>
        public UltraListViewSubItem this[int index] { get { return SubItems(index); } }
        public UltraListViewSubItem SubItems(int index)
        {
            while (m_SubItems.Count <= index) m_SubItems.Add(new UltraListViewSubItem { Item = this });
            return m_SubItems[index];
        }
    }

    public class UltraListViewItemsCollection : IEnumerable
    {
        private readonly List<UltraListViewItem> m_Items = new List<UltraListViewItem>();
        private readonly UltraListView m_Owner;
        internal UltraListViewItemsCollection(UltraListView owner) { m_Owner = owner; }
        public int Count { get { return m_Items.Count; } }
        public UltraListViewItem this[int index] { get { return m_Items[index]; } }
        public UltraListViewItem this[string key] { get { return m_Items.Find(i => i.Key == key); } }
        public int IndexOf(UltraListViewItem item) { return m_Items.IndexOf(item); }
        public bool Exists(string key) { return this[key] != null; }
        /// <summary>Adds the item and returns its index.</summary>
        public int Add(UltraListViewItem item) { item.ListView = m_Owner; m_Items.Add(item); m_Owner.Mirror(item); return m_Items.Count - 1; }
        public UltraListViewItem Add(string key, object value) { var i = new UltraListViewItem(value) { Key = key }; Add(i); return i; }
        public void AddRange(UltraListViewItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(UltraListViewItem item) { m_Items.Remove(item); m_Owner.SelectedItems.Remove(item); m_Owner.Rebuild(); }
        public void Clear() { m_Items.Clear(); m_Owner.SelectedItems.Clear(); m_Owner.Rebuild(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    /// <summary>The selected items; a change made from code is shown and raises the owner's ItemSelectionChanged.</summary>
    public class UltraListViewSelectedItemsCollection : IEnumerable
    {
        private readonly List<UltraListViewItem> m_Items = new List<UltraListViewItem>();
        private readonly UltraListView m_Owner;
        internal UltraListViewSelectedItemsCollection(UltraListView owner) { m_Owner = owner; }
        public int Count { get { return m_Items.Count; } }
        public UltraListViewItem this[int index] { get { return m_Items[index]; } }
        public UltraListViewItem First { get { return m_Items.Count == 0 ? null : m_Items[0]; } }
        public bool Contains(UltraListViewItem item) { return m_Items.Contains(item); }
        public void Add(UltraListViewItem item) { AddRange(new[] { item }); }
        public void AddRange(UltraListViewItem[] items)
        {
            int n = m_Items.Count;
            foreach (var i in items) if (!m_Items.Contains(i)) m_Items.Add(i);
            if (m_Items.Count != n) m_Owner.OnSelectedItemsChanged();
        }
        public void Remove(UltraListViewItem item) { if (m_Items.Remove(item)) m_Owner.OnSelectedItemsChanged(); }
        public void Clear() { if (m_Items.Count == 0) return; m_Items.Clear(); m_Owner.OnSelectedItemsChanged(); }
        internal void SelectOnly(UltraListViewItem item)
        {
            if (m_Items.Count == 1 && m_Items[0] == item) return;
            m_Items.Clear(); m_Items.Add(item); m_Owner.OnSelectedItemsChanged();
        }
        /// <summary>Takes the selection the user made on the control (no event: the owner raises it).</summary>
        internal void Reset(IEnumerable<UltraListViewItem> items) { m_Items.Clear(); m_Items.AddRange(items); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class UltraListViewCheckedItemsCollection : IEnumerable
    {
        private readonly UltraListView m_Owner;
        internal UltraListViewCheckedItemsCollection(UltraListView owner) { m_Owner = owner; }
        private List<UltraListViewItem> Items() { var l = new List<UltraListViewItem>(); foreach (UltraListViewItem i in m_Owner.Items) if (i.CheckState == CheckState.Checked) l.Add(i); return l; }
        public int Count { get { return Items().Count; } }
        public UltraListViewItem this[int index] { get { return Items()[index]; } }
        public IEnumerator GetEnumerator() { return Items().GetEnumerator(); }
    }

    public class UltraListViewSubItemColumnsCollection : IEnumerable
    {
        private readonly List<UltraListViewSubItemColumn> m_Items = new List<UltraListViewSubItemColumn>();
        private readonly UltraListView m_Owner;
        internal UltraListViewSubItemColumnsCollection(UltraListView owner) { m_Owner = owner; }
        public int Count { get { return m_Items.Count; } }
        public UltraListViewSubItemColumn this[int index] { get { return m_Items[index]; } }
        public UltraListViewSubItemColumn Add(string key) { var c = new UltraListViewSubItemColumn(key); AddRange(new[] { c }); return c; }
        public void AddRange(UltraListViewSubItemColumn[] columns) { m_Items.AddRange(columns); m_Owner.ShowView(); m_Owner.Rebuild(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class UltraListViewItemSettings
    {
        private AppearanceBase m_Selected;
        public DefaultableBoolean AllowEdit { get; set; }
        public AppearanceBase SelectedAppearance { get { return m_Selected ?? (m_Selected = new Infragistics.Win.Appearance()); } set { m_Selected = value; } }
        public SelectionType SelectionType { get; set; }
        public bool SubItemsVisibleInToolTipByDefault { get; set; }
    }

    public class UltraListViewDetailsSettings
    {
        internal UltraListView Owner;
        private CheckBoxStyle m_CheckBoxStyle;
        public bool AllowColumnMoving { get; set; }
        public bool AllowColumnSizing { get; set; }
        public AutoFitColumns AutoFitColumns { get; set; }
        public CheckBoxStyle CheckBoxStyle { get { return m_CheckBoxStyle; } set { m_CheckBoxStyle = value; if (Owner != null) Owner.ShowView(); } }
        public bool FullRowSelect { get; set; }
    }

    public class UltraListViewListSettings
    {
        public bool MultiColumn { get; set; }
        internal UltraListView Owner;
        private CheckBoxStyle m_CheckBoxStyle;
        public System.Drawing.Size ImageSize { get; set; }
        public CheckBoxStyle CheckBoxStyle { get { return m_CheckBoxStyle; } set { m_CheckBoxStyle = value; if (Owner != null) Owner.ShowView(); } }
    }

    public class AppearancesCollection : IEnumerable
    {
        private readonly List<AppearanceBase> m_Items = new List<AppearanceBase>();
        public int Count { get { return m_Items.Count; } }
        public AppearanceBase this[int index] { get { return m_Items[index]; } }
        public int Add(AppearanceBase appearance) { m_Items.Add(appearance); return m_Items.Count - 1; }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class EventManager
    {
        public bool AllEventsEnabled { get; set; } = true;
    }

    public class ItemCheckStateChangedEventArgs : EventArgs
    {
        public ItemCheckStateChangedEventArgs(UltraListViewItem item) { Item = item; }
        public UltraListViewItem Item { get; private set; }
    }

    public class ItemSelectionChangedEventArgs : EventArgs
    {
        public ItemSelectionChangedEventArgs(UltraListViewSelectedItemsCollection selectedItems) { SelectedItems = selectedItems; }
        public UltraListViewSelectedItemsCollection SelectedItems { get; private set; }
    }

    public class UltraListView : ListView, ISupportInitialize
    {
        private readonly UltraListViewItemsCollection m_Items;
        private readonly UltraListViewSelectedItemsCollection m_Selected;
        private readonly UltraListViewCheckedItemsCollection m_Checked;
        private readonly UltraListViewSubItemColumnsCollection m_SubItemColumns;
        private readonly UltraListViewMainColumn m_MainColumn = new UltraListViewMainColumn();
        private readonly UltraListViewItemSettings m_ItemSettings = new UltraListViewItemSettings();
        private readonly UltraListViewDetailsSettings m_Details = new UltraListViewDetailsSettings();
        private readonly UltraListViewListSettings m_ListSettings = new UltraListViewListSettings();
        private readonly AppearancesCollection m_Appearances = new AppearancesCollection();
        private readonly EventManager m_EventManager = new EventManager();
        private UltraListViewStyle m_View;
        private bool m_Syncing, m_SelectionSyncing;
        public UltraListView()
        {
            m_Items = new UltraListViewItemsCollection(this); m_Checked = new UltraListViewCheckedItemsCollection(this);
            m_Selected = new UltraListViewSelectedItemsCollection(this); m_SubItemColumns = new UltraListViewSubItemColumnsCollection(this);
            m_Details.Owner = this; m_ListSettings.Owner = this;
        }
        public new UltraListViewItemsCollection Items { get { return m_Items; } }
        public new UltraListViewSelectedItemsCollection SelectedItems { get { return m_Selected; } }
        public new UltraListViewCheckedItemsCollection CheckedItems { get { return m_Checked; } }
        public UltraListViewSubItemColumnsCollection SubItemColumns { get { return m_SubItemColumns; } }
        public UltraListViewMainColumn MainColumn { get { return m_MainColumn; } }
        public UltraListViewItemSettings ItemSettings { get { return m_ItemSettings; } }
        public UltraListViewDetailsSettings ViewSettingsDetails { get { return m_Details; } }
        public UltraListViewListSettings ViewSettingsList { get { return m_ListSettings; } }
        public AppearancesCollection Appearances { get { return m_Appearances; } }
        public EventManager EventManager { get { return m_EventManager; } }
        public DefaultableBoolean UseOsThemes { get; set; }
        public new UIElementBorderStyle BorderStyle { get; set; }
        public new UltraListViewStyle View
        {
            get { return m_View; }
            set { m_View = value; ShowView(); }
        }
        /// <summary>
        /// Shows the view on the Windows Forms list: its style, the check boxes of the view's settings and, in
        /// the details view, a header for the main column and for each sub-item column.
        /// </summary>
        internal void ShowView()
        {
            bool details = m_View == UltraListViewStyle.Details;
            // Only Details gets its own Windows Forms view here. Icons, Tiles and Thumbnails all
            // fall back to the plain list view, while the Infragistics control draws each of those
            // styles in its own layout.
            base.View = details ? System.Windows.Forms.View.Details : System.Windows.Forms.View.List;
            // Any style other than None turns on ordinary check boxes, so RadioButton also shows
            // check boxes here, not the radio buttons the Infragistics control draws.
            base.CheckBoxes = (details ? m_Details.CheckBoxStyle : m_ListSettings.CheckBoxStyle) != CheckBoxStyle.None;
            base.Columns.Clear();
            if (!details) return;
            base.Columns.Add(m_MainColumn.Text ?? m_MainColumn.Key, m_MainColumn.Width > 0 ? m_MainColumn.Width : 100);
            foreach (UltraListViewSubItemColumn c in m_SubItemColumns) base.Columns.Add(c.Text ?? c.Key, c.Width > 0 ? c.Width : 100);
            FitColumns();
        }
        /// <summary>With AutoFitColumns the columns fill the width: the main column takes what the others leave.</summary>
        private void FitColumns()
        {
            if (m_Details.AutoFitColumns != AutoFitColumns.ResizeAllColumns || base.Columns.Count == 0) return;
            int rest = ClientSize.Width;
            for (int i = 1; i < base.Columns.Count; i++) rest -= base.Columns[i].Width;
            base.Columns[0].Width = Math.Max(rest, 60);
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); FitColumns(); }
        public new event EventHandler<ItemCheckStateChangedEventArgs> ItemCheckStateChanged;
        public new event EventHandler<ItemSelectionChangedEventArgs> ItemSelectionChanged;
        internal void OnItemCheckStateChanged(UltraListViewItem item)
        {
            var lvi = FindMirror(item);
            if (lvi != null && !m_Syncing) { m_Syncing = true; try { lvi.Checked = item.CheckState == CheckState.Checked; } finally { m_Syncing = false; } }
            if (m_EventManager.AllEventsEnabled && ItemCheckStateChanged != null) ItemCheckStateChanged(this, new ItemCheckStateChangedEventArgs(item));
        }
        /// <summary>
        /// The action is ignored and true is always returned, so FitColumnsToItems and SelectAll do
        /// nothing here, unlike the Infragistics control, which carries out the requested action.
        /// </summary>
        public bool PerformAction(UltraListViewAction action) { return true; }
        /// <summary>Shows the item as a row: its text, one sub-item per sub-item column, its check state and selection.</summary>
        internal void Mirror(UltraListViewItem item)
        {
            if (m_Items.IndexOf(item) < 0) return;
            var lvi = FindMirror(item);
            if (lvi == null) { lvi = new ListViewItem { Tag = item }; base.Items.Insert(m_Items.IndexOf(item), lvi); }
            lvi.Text = item.Text;
            while (lvi.SubItems.Count > 1) lvi.SubItems.RemoveAt(1);
            for (int i = 0; i < m_SubItemColumns.Count; i++) lvi.SubItems.Add(item.SubItems(i).Text);
            bool syncing = m_Syncing, selecting = m_SelectionSyncing;
            m_Syncing = m_SelectionSyncing = true;
            try { lvi.Checked = item.CheckState == CheckState.Checked; lvi.Selected = m_Selected.Contains(item); }
            finally { m_Syncing = syncing; m_SelectionSyncing = selecting; }
        }
        internal void Rebuild()
        {
            m_SelectionSyncing = true;
            try { base.Items.Clear(); } finally { m_SelectionSyncing = false; }
            foreach (UltraListViewItem i in m_Items) Mirror(i);
        }
        /// <summary>After a change of SelectedItems: shows it on the rows, then raises ItemSelectionChanged.</summary>
        internal void OnSelectedItemsChanged()
        {
            m_SelectionSyncing = true;
            try { foreach (ListViewItem l in base.Items) l.Selected = m_Selected.Contains((UltraListViewItem)l.Tag); }
            finally { m_SelectionSyncing = false; }
            if (m_EventManager.AllEventsEnabled && ItemSelectionChanged != null) ItemSelectionChanged(this, new ItemSelectionChangedEventArgs(m_Selected));
        }
        private ListViewItem FindMirror(UltraListViewItem item) { foreach (ListViewItem l in base.Items) if (l.Tag == item) return l; return null; }
        protected override void OnItemChecked(ItemCheckedEventArgs e)
        {
            base.OnItemChecked(e);
            var item = e.Item.Tag as UltraListViewItem;
            if (item != null && !m_Syncing) { m_Syncing = true; try { item.CheckState = e.Item.Checked ? CheckState.Checked : CheckState.Unchecked; } finally { m_Syncing = false; } }
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (m_SelectionSyncing) return;
            var selected = new List<UltraListViewItem>();
            foreach (ListViewItem l in base.SelectedItems) selected.Add((UltraListViewItem)l.Tag);
            m_Selected.Reset(selected);
            // A user's click deselects the old row, then selects the new one: one event once the list has settled.
            if (!IsHandleCreated) RaiseUserSelection();
            else if (!m_UserSelectionPending) { m_UserSelectionPending = true; BeginInvoke((MethodInvoker)RaiseUserSelection); }
        }
        private bool m_UserSelectionPending;
        private void RaiseUserSelection()
        {
            m_UserSelectionPending = false;
            if (m_EventManager.AllEventsEnabled && ItemSelectionChanged != null) ItemSelectionChanged(this, new ItemSelectionChangedEventArgs(m_Selected));
        }
        public virtual void BeginInit() { }
        public virtual void EndInit() { ShowView(); }
    }
}
