// Stand-in for Infragistics Windows Forms (Infragistics.Win.UltraWinTabControl): a TabControl whose pages
// are UltraTabPageControls, with the Infragistics tab list (UltraTab) kept beside the TabPages.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public enum ViewStyle { Default = 0, Standard = 1, Office2003 = 2, VisualStudio2005 = 3, Office2007 = 4, Office2010 = 5 }

    public class UltraTabPageControl : TabPage
    {
        public UltraTab Tab { get; internal set; }
    }

    /// <summary>Holds the controls shown on every tab; it is kept out of the tab strip.</summary>
    public class UltraTabSharedControlsPage : UltraTabPageControl { }

    /// <summary>
    /// Visible and Enabled are only stored here, so a hidden or disabled tab still shows and can be
    /// chosen, unlike Infragistics, which hides or disables it.
    /// </summary>
    public class UltraTab
    {
        private AppearanceBase m_Appearance;
        private UltraTabPageControl m_TabPage;
        private string m_Text;
        public UltraTab() { }
        public UltraTab(string key, string text) { Key = key; Text = text; }
        public string Key { get; set; }
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public string ToolTipText { get; set; }
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public UltraTabControl TabControl { get; internal set; }
        public int Index { get { return TabControl == null ? -1 : TabControl.Tabs.IndexOf(this); } }
        public string Text { get { return m_Text; } set { m_Text = value; if (m_TabPage != null) m_TabPage.Text = value; } }
        public UltraTabPageControl TabPage
        {
            get { return m_TabPage; }
            set { m_TabPage = value; if (value != null) { value.Tab = this; if (m_Text != null) value.Text = m_Text; } }
        }
        public bool Selected { get { return TabControl != null && TabControl.SelectedTab == this; } set { if (value && TabControl != null) TabControl.SelectedTab = this; } }
    }

    public class UltraTabsCollection : IEnumerable
    {
        private readonly List<UltraTab> m_Items = new List<UltraTab>();
        private readonly UltraTabControl m_Owner;
        internal UltraTabsCollection(UltraTabControl owner) { m_Owner = owner; }
        public int Count { get { return m_Items.Count; } }
        public UltraTab this[int index] { get { return m_Items[index]; } }
        public UltraTab this[string key] { get { return m_Items.Find(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public int IndexOf(UltraTab tab) { return m_Items.IndexOf(tab); }
        public bool Exists(string key) { return this[key] != null; }
        public UltraTab Add(string key, string text)
        {
            var t = new UltraTab(key, text) { TabPage = new UltraTabPageControl() };
            Add(t);
            return t;
        }
        public void AddRange(UltraTab[] tabs) { foreach (var t in tabs) Add(t); }
        private void Add(UltraTab tab)
        {
            tab.TabControl = m_Owner;
            m_Items.Add(tab);
            if (tab.TabPage != null && !m_Owner.TabPages.Contains(tab.TabPage)) m_Owner.TabPages.Add(tab.TabPage);
        }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(UltraTab previousSelectedTab, UltraTab tab) { PreviousSelectedTab = previousSelectedTab; Tab = tab; }
        public UltraTab PreviousSelectedTab { get; private set; }
        public UltraTab Tab { get; private set; }
    }

    /// <summary>
    /// Here the tab strip is drawn by the Windows Forms TabControl and ViewStyle changes nothing,
    /// unlike Infragistics, which draws its own strip in the chosen style.
    /// </summary>
    public class UltraTabControl : TabControl, ISupportInitialize
    {
        private readonly UltraTabsCollection m_Tabs;
        private UltraTab m_Previous;
        public UltraTabControl() { m_Tabs = new UltraTabsCollection(this); }
        public UltraTabsCollection Tabs { get { return m_Tabs; } }
        public UltraTabSharedControlsPage SharedControlsPage { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public new UltraTab SelectedTab
        {
            get { var p = base.SelectedTab as UltraTabPageControl; return p == null ? null : p.Tab; }
            set { if (value != null && value.TabPage != null) base.SelectedTab = value.TabPage; }
        }
        public event EventHandler<SelectedTabChangedEventArgs> SelectedTabChanged;
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var now = SelectedTab;
            if (SelectedTabChanged != null) SelectedTabChanged(this, new SelectedTabChangedEventArgs(m_Previous, now));
            m_Previous = now;
        }
        protected override Control.ControlCollection CreateControlsInstance() { return new UltraTabControlCollection(this); }

        /// <summary>The shared-controls page is kept as SharedControlsPage and not shown as a tab.</summary>
        public class UltraTabControlCollection : TabControl.ControlCollection
        {
            private readonly UltraTabControl m_Owner;
            public UltraTabControlCollection(UltraTabControl owner) : base(owner) { m_Owner = owner; }
            public override void Add(Control value)
            {
                var shared = value as UltraTabSharedControlsPage;
                // Returning here leaves the shared page out of the controls, so its child controls
                // are never shown on any tab, unlike Infragistics, which shows them on every tab.
                if (shared != null) { m_Owner.SharedControlsPage = shared; return; }
                base.Add(value);
            }
        }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }
}
