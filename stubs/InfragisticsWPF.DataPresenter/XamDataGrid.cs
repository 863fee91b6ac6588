// Stand-in for Infragistics.Windows.DataPresenter.XamDataGrid (InfragisticsWPF.DataPresenter): a plain WPF
// DataGrid showing DataSource, with the field layouts, records and events the suite names.
using System;
using System.Collections;
using System.Collections.Specialized;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Windows.DataPresenter.Events;

namespace Infragistics.Windows.DataPresenter
{
    [Flags]
    public enum CustomizationType { None = 0, FieldExtent = 1, FieldPosition = 2, GroupingAndSorting = 4, RecordFilters = 8, All = 15 }

    /// <summary>
    /// Derives from WPF's DataGrid in this stub, so it carries DataGrid's members and behavior,
    /// whereas Infragistics' DataPresenterBase is not a DataGrid.
    /// </summary>
    public class DataPresenterBase : DataGrid
    {
        public static readonly DependencyProperty DataSourceProperty = DependencyProperty.Register(
            "DataSource", typeof(IEnumerable), typeof(DataPresenterBase),
            new FrameworkPropertyMetadata(null, (d, e) => ((DataPresenterBase)d).ItemsSource = (IEnumerable)e.NewValue));

        public static readonly DependencyProperty FieldLayoutSettingsProperty = DependencyProperty.Register(
            "FieldLayoutSettings", typeof(FieldLayoutSettings), typeof(DataPresenterBase), new FrameworkPropertyMetadata(null));

        public static readonly RoutedEvent SelectedItemsChangedEvent = EventManager.RegisterRoutedEvent(
            "SelectedItemsChanged", RoutingStrategy.Bubble, typeof(EventHandler<SelectedItemsChangedEventArgs>), typeof(DataPresenterBase));
        public static readonly RoutedEvent RecordActivatedEvent = EventManager.RegisterRoutedEvent(
            "RecordActivated", RoutingStrategy.Bubble, typeof(EventHandler<RecordActivatedEventArgs>), typeof(DataPresenterBase));

        public DataPresenterBase()
        {
            Records = new RecordCollection(this);
            IsReadOnly = true;
        }

        public IEnumerable DataSource { get => (IEnumerable)GetValue(DataSourceProperty); set => SetValue(DataSourceProperty, value); }
        public FieldLayoutSettings FieldLayoutSettings { get => (FieldLayoutSettings)GetValue(FieldLayoutSettingsProperty); set => SetValue(FieldLayoutSettingsProperty, value); }
        public FieldLayoutCollection FieldLayouts { get; } = new FieldLayoutCollection();
        public RecordCollection Records { get; }
        /// <summary>
        /// A plain property here: setting it neither activates a record nor raises RecordActivated,
        /// as setting ActiveRecord does in Infragistics' grid.
        /// </summary>
        public Record ActiveRecord { get; set; }
        public object SelectedDataItem => SelectedItem;

        public event EventHandler<SelectedItemsChangedEventArgs> SelectedItemsChanged { add => AddHandler(SelectedItemsChangedEvent, value); remove => RemoveHandler(SelectedItemsChangedEvent, value); }
        public event EventHandler<RecordActivatedEventArgs> RecordActivated { add => AddHandler(RecordActivatedEvent, value); remove => RemoveHandler(RecordActivatedEvent, value); }

        /// <summary>RecordFilters removes the filter set on the grid's items.</summary>
        public void ClearCustomizations(CustomizationType customizations)
        {
            // Only RecordFilters has an effect in this stub; the other flags are ignored, whereas
            // Infragistics' grid clears those customizations too.
            if ((customizations & CustomizationType.RecordFilters) != 0) Items.Filter = null;
        }

        protected override void OnItemsChanged(NotifyCollectionChangedEventArgs e)
        {
            base.OnItemsChanged(e);
            Records.Sync(Items);
        }

        protected override void OnSelectionChanged(SelectionChangedEventArgs e)
        {
            base.OnSelectionChanged(e);
            DataRecord record = SelectedItem == null ? null : Records.Find(SelectedItem);
            if (record != null && !ReferenceEquals(record, ActiveRecord))
            {
                ActiveRecord = record;
                RaiseEvent(new RecordActivatedEventArgs(RecordActivatedEvent, this, record));
            }
            RaiseEvent(new SelectedItemsChangedEventArgs(SelectedItemsChangedEvent, this));
        }
    }

    public class XamDataGrid : DataPresenterBase
    {
    }

    public class RecordPresenter : Control
    {
    }

    public class GroupByRecordPresenter : RecordPresenter
    {
    }
}

namespace Infragistics.Windows.DataPresenter.Events
{
    public class SelectedItemsChangedEventArgs : RoutedEventArgs
    {
        public SelectedItemsChangedEventArgs(RoutedEvent routedEvent, object source) : base(routedEvent, source) { }
    }

    public class RecordActivatedEventArgs : RoutedEventArgs
    {
        public RecordActivatedEventArgs(RoutedEvent routedEvent, object source, Record record) : base(routedEvent, source) { Record = record; }
        public Record Record { get; }
    }
}
