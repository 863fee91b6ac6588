// Stand-in for Infragistics.Windows.DataPresenter records (InfragisticsWPF.DataPresenter): one DataRecord per
// item of the grid's data source.
using System.Collections;
using System.Collections.Generic;
using System.Windows.Controls;

namespace Infragistics.Windows.DataPresenter
{
    public abstract class Record
    {
        /// <summary>Child records come from Infragistics' hierarchy engine; this stand-in has none.</summary>
        public virtual bool HasChildren => false;
        public bool IsExpanded { get; set; }
    }

    public class DataRecord : Record
    {
        internal DataRecord(object dataItem) { DataItem = dataItem; }
        public object DataItem { get; }
    }

    public class RecordCollection : IEnumerable<Record>
    {
        private readonly List<Record> _records = new List<Record>();

        internal RecordCollection(DataPresenterBase owner) { DataPresenter = owner; }

        public DataPresenterBase DataPresenter { get; }
        public int Count => _records.Count;
        public Record this[int index] => _records[index];

        public void ExpandAll(bool recursive) { foreach (Record r in _records) r.IsExpanded = true; }
        public void CollapseAll(bool recursive) { foreach (Record r in _records) r.IsExpanded = false; }

        /// <summary>Keeps one record per item, in item order, reusing the records of items still there.</summary>
        internal void Sync(ItemCollection items)
        {
            var known = new Dictionary<object, DataRecord>();
            foreach (DataRecord r in _records)
                if (r.DataItem != null && !known.ContainsKey(r.DataItem)) known[r.DataItem] = r;
            _records.Clear();
            foreach (object item in items)
                _records.Add(item != null && known.TryGetValue(item, out DataRecord r) ? r : new DataRecord(item));
        }

        internal DataRecord Find(object item)
        {
            foreach (DataRecord r in _records) if (Equals(r.DataItem, item)) return r;
            return null;
        }

        public IEnumerator<Record> GetEnumerator() => _records.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => _records.GetEnumerator();
    }
}
