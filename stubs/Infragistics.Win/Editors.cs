// Stand-in for Infragistics Windows Forms (Infragistics.Win.UltraWinEditors): text, numeric, check,
// radio, combo and option-set editors, each the matching System.Windows.Forms control keeping the
// Infragistics settings set on it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public enum NumericType { Integer = 0, Double = 1, Decimal = 2 }

    public class EditorButtonBase
    {
        private AppearanceBase m_Appearance;
        public string Key { get; set; }
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public string Text { get; set; }
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public int Width { get; set; }
    }

    public class EditorButton : EditorButtonBase
    {
        public EditorButton() { }
        public EditorButton(string key) { Key = key; }
    }

    public class EditorButtonsCollection : IEnumerable
    {
        private readonly List<EditorButtonBase> m_Items = new List<EditorButtonBase>();
        public int Count { get { return m_Items.Count; } }
        public EditorButtonBase this[int index] { get { return m_Items[index]; } }
        public EditorButtonBase this[string key] { get { return m_Items.Find(b => b.Key == key); } }
        public EditorButtonBase Add(EditorButtonBase button) { m_Items.Add(button); return button; }
        public EditorButton Add(string key) { var b = new EditorButton(key); m_Items.Add(b); return b; }
        public void AddRange(EditorButtonBase[] buttons) { m_Items.AddRange(buttons); }
        public void Clear() { m_Items.Clear(); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class EditorButtonEventArgs : EventArgs
    {
        public EditorButtonEventArgs(EditorButtonBase button, object context) { Button = button; Context = context; }
        public EditorButtonBase Button { get; private set; }
        public object Context { get; private set; }
    }

    public class EditorButtonUIElement : UIElement
    {
        public EditorButtonUIElement(UIElement parent, EditorButtonBase button) : base(parent, button) { }
    }

    public class ValidationErrorEventArgs : EventArgs
    {
        public ValidationErrorEventArgs(string invalidText, object lastValidValue) { InvalidText = invalidText; LastValidValue = lastValidValue; }
        public string InvalidText { get; private set; }
        public object LastValidValue { get; private set; }
        public bool RetainFocus { get; set; }
        public bool Beep { get; set; }
    }

    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        /// <summary>
        /// Here and on the other editors, the appearance is made on first read and kept, but this
        /// stub never applies it to the drawn control, whereas Infragistics paints with it.
        /// </summary>
        private AppearanceBase m_Appearance;
        /// <summary>
        /// Buttons added here are kept but never drawn, and EditorButtonClick is never raised in
        /// this stub, whereas Infragistics shows them at the editor's edge and raises the event on
        /// a click.
        /// </summary>
        private readonly EditorButtonsCollection m_ButtonsRight = new EditorButtonsCollection();
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public EditorButtonsCollection ButtonsRight { get { return m_ButtonsRight; } }
        /// <summary>
        /// NullText and this BorderStyle are only stored; the BorderStyle hides TextBox.BorderStyle
        /// without changing the drawn border, whereas Infragistics applies both.
        /// </summary>
        public string NullText { get; set; }
        public object Value { get { return Text; } set { Text = value == null ? string.Empty : value.ToString(); } }
        public DefaultableBoolean UseOsThemes { get; set; }
        public new UIElementBorderStyle BorderStyle { get; set; }
        public event EventHandler<EditorButtonEventArgs> EditorButtonClick;
        /// <summary>
        /// MouseEnterElement and MouseLeaveElement are never raised by this stub's editors, whereas
        /// Infragistics raises them as the mouse moves over the editor's elements.
        /// </summary>
        public event UIElementEventHandler MouseEnterElement;
        public event UIElementEventHandler MouseLeaveElement;
        protected virtual void OnMouseEnterElement(UIElementEventArgs e) { if (MouseEnterElement != null) MouseEnterElement(this, e); }
        protected virtual void OnMouseLeaveElement(UIElementEventArgs e) { if (MouseLeaveElement != null) MouseLeaveElement(this, e); }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    /// <summary>NumericUpDown that keeps Value as the number type chosen (Integer or Double).</summary>
    public class UltraNumericEditor : NumericUpDown
    {
        private AppearanceBase m_Appearance;
        private object m_Value = 0;
        private object m_MinValue, m_MaxValue;
        private bool m_Sync;
        public UltraNumericEditor()
        {
            base.Minimum = -79228162514264337593543950335m;
            base.Maximum = 79228162514264337593543950335m;
        }
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public NumericType NumericType { get; set; }
        /// <summary>
        /// MaskInput and FormatString are only stored, so typing and display keep NumericUpDown's
        /// own formatting, unlike Infragistics, which masks and formats the value with them.
        /// </summary>
        public string MaskInput { get; set; }
        public string FormatString { get; set; }
        public string NullText { get; set; }
        /// <summary>
        /// MinValue and MaxValue are only kept here; the base range stays the full decimal span set
        /// in the constructor, so any number is accepted, whereas Infragistics keeps Value within
        /// them.
        /// </summary>
        public object MinValue { get { return m_MinValue; } set { m_MinValue = value; } }
        public object MaxValue { get { return m_MaxValue; } set { m_MaxValue = value; } }
        public new object Value
        {
            get { return m_Value; }
            set
            {
                m_Value = NumericType == NumericType.Double ? (object)Convert.ToDouble(value)
                        : NumericType == NumericType.Decimal ? (object)Convert.ToDecimal(value) : (object)Convert.ToInt32(value);
                m_Sync = true;
                try { base.Value = Convert.ToDecimal(m_Value); } finally { m_Sync = false; }
            }
        }
        protected override void OnValueChanged(EventArgs e)
        {
            if (!m_Sync)
                m_Value = NumericType == NumericType.Double ? (object)Convert.ToDouble(base.Value)
                        : NumericType == NumericType.Decimal ? (object)base.Value : (object)Convert.ToInt32(base.Value);
            base.OnValueChanged(e);
        }
    }

    public class UltraCheckEditor : CheckBox, ISupportInitialize
    {
        private AppearanceBase m_Appearance, m_CheckedAppearance;
        public new AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public UIElementBorderStyle BorderStyle { get; set; }
        public AppearanceBase CheckedAppearance { get { return m_CheckedAppearance ?? (m_CheckedAppearance = new Infragistics.Win.Appearance()); } set { m_CheckedAppearance = value; } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    public class UltraRadioButton : RadioButton, ISupportInitialize
    {
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }

    /// <summary>ComboBox whose entries are ValueListItems; a data source fills them from its rows.</summary>
    public class UltraComboEditor : ComboBox, ISupportInitialize
    {
        private AppearanceBase m_Appearance;
        private readonly ValueListItemsCollection m_Items = new ValueListItemsCollection();
        private readonly EditorButtonsCollection m_ButtonsRight = new EditorButtonsCollection();
        private object m_DataSource;
        private string m_DataMember = string.Empty;
        private IBindingList m_Bound;
        private DropDownStyle m_DropDownStyle;
        private bool m_InInit;
        public UltraComboEditor() { m_Items.Changed += OnItemsChanged; }
        public AppearanceBase Appearance { get { return m_Appearance ?? (m_Appearance = new Infragistics.Win.Appearance()); } set { m_Appearance = value; } }
        public new ValueListItemsCollection Items { get { return m_Items; } }
        private ValueList m_ValueList;
        /// <summary>The list settings; its items are this editor's items.</summary>
        public ValueList ValueList { get { return m_ValueList ?? (m_ValueList = new ValueList()); } }
        /// <summary>
        /// As on UltraTextEditor, these buttons are never drawn and EditorButtonClick is never
        /// raised here.
        /// </summary>
        public EditorButtonsCollection ButtonsRight { get { return m_ButtonsRight; } }
        /// <summary>
        /// SortStyle and MaxMRUItems are only stored: items stay in the order they were added and
        /// no recently used items are listed, unlike Infragistics.
        /// </summary>
        public ValueListSortStyle SortStyle { get; set; }
        public int MaxMRUItems { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public string NullText { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public new DropDownStyle DropDownStyle
        {
            get { return m_DropDownStyle; }
            set { m_DropDownStyle = value; base.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }
        public new object DataSource { get { return m_DataSource; } set { m_DataSource = value; Bind(); } }
        public new string DataMember { get { return m_DataMember; } set { m_DataMember = value ?? string.Empty; Bind(); } }
        public new string DisplayMember { get; set; }
        public new string ValueMember { get; set; }
        public new ValueListItem SelectedItem
        {
            get { int i = SelectedIndex; return i >= 0 && i < m_Items.Count ? m_Items[i] : null; }
            set { SelectedIndex = value == null ? -1 : m_Items.IndexOf(value); }
        }
        public object Value
        {
            get { var i = SelectedItem; return i == null ? null : i.DataValue; }
            set
            {
                for (int i = 0; i < m_Items.Count; i++) if (Equals(m_Items[i].DataValue, value)) { SelectedIndex = i; return; }
                SelectedIndex = -1;
                if (value != null) Text = value.ToString();
            }
        }
        public event EventHandler SelectionChanged;
        public event EventHandler ValueChanged;
        public event EventHandler<EditorButtonEventArgs> EditorButtonClick;
        public event UIElementEventHandler MouseEnterElement;
        public event UIElementEventHandler MouseLeaveElement;
        protected virtual void OnMouseEnterElement(UIElementEventArgs e) { if (MouseEnterElement != null) MouseEnterElement(this, e); }
        protected virtual void OnMouseLeaveElement(UIElementEventArgs e) { if (MouseLeaveElement != null) MouseLeaveElement(this, e); }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectionChanged != null) SelectionChanged(this, EventArgs.Empty);
            if (ValueChanged != null) ValueChanged(this, EventArgs.Empty);
        }

        /// <summary>Refills the items from the bound list: DataValue from ValueMember, text from DisplayMember.</summary>
        private void Bind()
        {
            if (m_InInit || m_DataSource == null) return;
            if (m_Bound != null) m_Bound.ListChanged -= OnListChanged;
            var list = BindingResolver.GetList(m_DataSource, m_DataMember);
            if (list == null) BindingResolver.RebindWhenTableAdded(m_DataSource, m_DataMember, Bind);
            m_Bound = list as IBindingList;
            if (m_Bound != null) m_Bound.ListChanged += OnListChanged;
            Refill(list);
        }
        private void OnListChanged(object sender, ListChangedEventArgs e) { Refill((IList)sender); }
        private void Refill(IList list)
        {
            var props = list == null ? null : BindingResolver.GetItemProperties(list);
            var items = new List<ValueListItem>();
            if (list != null)
                foreach (var row in list)
                {
                    object display = Member(props, DisplayMember, row), value = Member(props, ValueMember, row) ?? display;
                    items.Add(new ValueListItem(value, display == null ? null : display.ToString()));
                }
            m_Items.Clear();
            m_Items.AddRange(items.ToArray());
        }
        private void OnItemsChanged(object sender, EventArgs e) { SyncItems(); }
        private static object Member(PropertyDescriptorCollection props, string name, object row)
        {
            if (props == null || string.IsNullOrEmpty(name)) return row;
            var p = props.Find(name, true);
            return p == null ? null : p.GetValue(row);
        }
        /// <summary>The shown list mirrors the value-list items.</summary>
        private void SyncItems()
        {
            int sel = base.SelectedIndex;
            base.Items.Clear();
            foreach (ValueListItem i in m_Items) base.Items.Add(i);
            if (sel >= 0 && sel < base.Items.Count) base.SelectedIndex = sel;
        }
        public virtual void BeginInit() { m_InInit = true; }
        public virtual void EndInit() { m_InInit = false; Bind(); }
    }

    /// <summary>A set of options shown as radio buttons; CheckedIndex is the chosen item.</summary>
    public class UltraOptionSet : Panel, ISupportInitialize
    {
        private readonly ValueListItemsCollection m_Items = new ValueListItemsCollection();
        private int m_CheckedIndex = -1;
        public UltraOptionSet() { m_Items.Changed += (s, e) => Rebuild(); }
        public ValueListItemsCollection Items { get { return m_Items; } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public new UIElementBorderStyle BorderStyle { get; set; }
        public Point ItemOrigin { get; set; }
        public int ItemSpacingVertical { get; set; }
        /// <summary>
        /// Only CheckedIndex picks an item here; Value can be read but not set, whereas
        /// Infragistics also takes a DataValue to check the matching item.
        /// </summary>
        public int CheckedIndex
        {
            get { return m_CheckedIndex; }
            set
            {
                if (m_CheckedIndex == value) return;
                m_CheckedIndex = value;
                for (int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == value;
                if (ValueChanged != null) ValueChanged(this, EventArgs.Empty);
            }
        }
        /// <summary>The DataValue of the checked item.</summary>
        public object Value { get { return m_CheckedIndex >= 0 && m_CheckedIndex < m_Items.Count ? m_Items[m_CheckedIndex].DataValue : null; } }
        public event EventHandler ValueChanged;
        private void Rebuild()
        {
            Controls.Clear();
            int y = ItemOrigin.Y;
            for (int i = 0; i < m_Items.Count; i++)
            {
                int index = i;
                var rb = new RadioButton { Text = m_Items[i].DisplayText, AutoSize = true, Location = new Point(ItemOrigin.X, y), Checked = i == m_CheckedIndex };
                rb.CheckedChanged += (s, e) => { if (((RadioButton)s).Checked) CheckedIndex = index; };
                Controls.Add(rb);
                y += 20 + ItemSpacingVertical;
            }
        }
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
    }
}
