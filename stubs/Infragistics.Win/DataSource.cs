// Stand-in for Infragistics Windows Forms (Infragistics.Win.UltraWinDataSource): an in-memory data source
// whose rows are a binding list with one property per band column, so a grid binds to it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataColumn
    {
        public UltraDataColumn() { }
        public UltraDataColumn(string key) { Key = key; }
        public string Key { get; set; }
        public Type DataType { get; set; } = typeof(string);
        public object DefaultValue { get; set; }
        public DefaultableBoolean ReadOnly { get; set; }
        public DefaultableBoolean AllowDBNull { get; set; }
    }

    public class UltraDataColumnsCollection : IEnumerable
    {
        private readonly List<UltraDataColumn> m_Items = new List<UltraDataColumn>();
        public int Count { get { return m_Items.Count; } }
        public UltraDataColumn this[int index] { get { return m_Items[index]; } }
        public UltraDataColumn this[string key] { get { return m_Items.Find(c => c.Key == key); } }
        public UltraDataColumn Add(string key) { var c = new UltraDataColumn(key); m_Items.Add(c); return c; }
        public UltraDataColumn Add(string key, Type dataType) { var c = Add(key); c.DataType = dataType; return c; }
        public void AddRange(object[] columns) { foreach (UltraDataColumn c in columns) m_Items.Add(c); }
        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class UltraDataBand
    {
        private readonly UltraDataColumnsCollection m_Columns = new UltraDataColumnsCollection();
        public string Key { get; set; }
        public UltraDataColumnsCollection Columns { get { return m_Columns; } }
    }

    public class UltraDataRow
    {
        private readonly Dictionary<string, object> m_Values = new Dictionary<string, object>();
        private readonly UltraDataBand m_Band;
        internal UltraDataRow(UltraDataBand band) { m_Band = band; foreach (UltraDataColumn c in band.Columns) m_Values[c.Key] = c.DefaultValue; }
        public UltraDataBand Band { get { return m_Band; } }
        public object this[string key] { get { object v; return m_Values.TryGetValue(key, out v) ? v : null; } set { m_Values[key] = value; } }
        public object this[int index] { get { return this[m_Band.Columns[index].Key]; } set { this[m_Band.Columns[index].Key] = value; } }
    }

    public class UltraDataRowsCollection : BindingList<UltraDataRow>, ITypedList
    {
        private readonly UltraDataBand m_Band;
        internal UltraDataRowsCollection(UltraDataBand band) { m_Band = band; }
        public new UltraDataRow Add() { var r = new UltraDataRow(m_Band); base.Add(r); return r; }
        public string GetListName(PropertyDescriptor[] listAccessors) { return m_Band.Key ?? "Band 0"; }
        public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors)
        {
            var props = new List<PropertyDescriptor>();
            foreach (UltraDataColumn c in m_Band.Columns) props.Add(new ColumnDescriptor(c));
            return new PropertyDescriptorCollection(props.ToArray());
        }

        private sealed class ColumnDescriptor : PropertyDescriptor
        {
            private readonly UltraDataColumn m_Column;
            internal ColumnDescriptor(UltraDataColumn column) : base(column.Key, null) { m_Column = column; }
            public override Type ComponentType { get { return typeof(UltraDataRow); } }
            public override bool IsReadOnly { get { return m_Column.ReadOnly == DefaultableBoolean.True; } }
            public override Type PropertyType { get { return m_Column.DataType ?? typeof(object); } }
            public override bool CanResetValue(object component) { return false; }
            public override object GetValue(object component) { return ((UltraDataRow)component)[m_Column.Key]; }
            public override void ResetValue(object component) { }
            public override void SetValue(object component, object value) { ((UltraDataRow)component)[m_Column.Key] = value; OnValueChanged(component, EventArgs.Empty); }
            public override bool ShouldSerializeValue(object component) { return false; }
        }
    }

    public class UltraDataSource : Component, IListSource, ISupportInitialize
    {
        /// <summary>
        /// There is one root band and no child bands here, so rows never hold child rows, unlike
        /// Infragistics, where a band can carry child bands.
        /// </summary>
        private readonly UltraDataBand m_Band = new UltraDataBand();
        private readonly UltraDataRowsCollection m_Rows;
        public UltraDataSource() { m_Rows = new UltraDataRowsCollection(m_Band); }
        public UltraDataSource(IContainer container) : this() { if (container != null) container.Add(this); }
        public UltraDataBand Band { get { return m_Band; } }
        public UltraDataRowsCollection Rows { get { return m_Rows; } }
        /// <summary>
        /// AllowDelete is only stored in this stub, and the rows list still allows removal;
        /// Infragistics refuses deletes from bound controls when it is false.
        /// </summary>
        public bool AllowDelete { get; set; } = true;
        public bool ContainsListCollection { get { return false; } }
        public IList GetList() { return m_Rows; }
        /// <summary>Reads rows saved as a DataSet XML file: each element of the first table is one row.</summary>
        public void LoadFromXml(string fileName)
        {
            var ds = new DataSet();
            ds.ReadXml(fileName);
            m_Rows.Clear();
            if (ds.Tables.Count == 0) return;
            foreach (DataRow dr in ds.Tables[0].Rows)
            {
                var r = m_Rows.Add();
                foreach (UltraDataColumn c in m_Band.Columns)
                    if (dr.Table.Columns.Contains(c.Key) && !(dr[c.Key] is DBNull)) r[c.Key] = dr[c.Key];
            }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
