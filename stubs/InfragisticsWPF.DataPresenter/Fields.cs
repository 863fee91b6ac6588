// Stand-in for Infragistics.Windows.DataPresenter field layouts (InfragisticsWPF.DataPresenter): Field, FieldItem,
// FieldSettings, FieldLayout, FieldLayoutSettings and their collections; they hold what is set on them.
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;

namespace Infragistics.Windows.DataPresenter
{
    public class FieldItem : DependencyObject
    {
        public string Name { get; set; }
        public Visibility Visibility { get; set; } = Visibility.Visible;
    }

    public class Field : FieldItem
    {
        public FieldSettings Settings { get; set; }
    }

    public class FieldCollection : ObservableCollection<Field>
    {
        /// <summary>The field with this name, or null.</summary>
        public Field this[string name] => this.FirstOrDefault(f => f.Name == name);
    }

    public class FieldSettings : DependencyObject
    {
        public static readonly DependencyProperty AllowRecordFilteringProperty = DependencyProperty.Register(
            "AllowRecordFiltering", typeof(bool?), typeof(FieldSettings), new PropertyMetadata(null));
        public static readonly DependencyProperty AllowGroupByProperty = DependencyProperty.Register(
            "AllowGroupBy", typeof(bool?), typeof(FieldSettings), new PropertyMetadata(null));
        public static readonly DependencyProperty AllowSummariesProperty = DependencyProperty.Register(
            "AllowSummaries", typeof(bool?), typeof(FieldSettings), new PropertyMetadata(null));

        public bool? AllowRecordFiltering { get => (bool?)GetValue(AllowRecordFilteringProperty); set => SetValue(AllowRecordFilteringProperty, value); }
        public bool? AllowGroupBy { get => (bool?)GetValue(AllowGroupByProperty); set => SetValue(AllowGroupByProperty, value); }
        public bool? AllowSummaries { get => (bool?)GetValue(AllowSummariesProperty); set => SetValue(AllowSummariesProperty, value); }
    }

    public class FieldLayout : DependencyObject
    {
        public bool IsDefault { get; set; }
        public object Description { get; set; }
        public FieldCollection Fields { get; } = new FieldCollection();
    }

    public class FieldLayoutCollection : ObservableCollection<FieldLayout>
    {
    }

    public enum AllowFieldMoving { Default, No, Yes, WithinLogicalRow }
    public enum RecordSelectorLocation { Default, None, LeftOfCellArea, AboveCellArea, RightOfCellArea, BelowCellArea }
    public enum SelectionType { Default, None, Single, Extended, Range }

    public class FieldLayoutSettings : DependencyObject
    {
        public bool? AllowAddNew { get; set; }
        public bool? AllowDelete { get; set; }
        public AllowFieldMoving AllowFieldMoving { get; set; }
        public RecordSelectorLocation RecordSelectorLocation { get; set; }
        public bool? AutoGenerateFields { get; set; }
        public SelectionType SelectionTypeCell { get; set; }
        public SelectionType SelectionTypeField { get; set; }
        public SelectionType SelectionTypeRecord { get; set; }
    }
}
