// Stand-in for Infragistics.Controls.Editors.ValueInput / XamMaskedInput (Infragistics' XamMaskedInput assembly,
// held here in InfragisticsWPF.Editors): plain WPF TextBoxes whose Value is their text.
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Editors
{
    public class ValueInput : TextBox
    {
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register(
            "Value", typeof(object), typeof(ValueInput),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, OnValueChanged));

        private bool _syncing;

        public object Value { get => GetValue(ValueProperty); set => SetValue(ValueProperty, value); }

        private static void OnValueChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var input = (ValueInput)d;
            if (input._syncing) return;
            input._syncing = true;
            input.Text = e.NewValue?.ToString() ?? string.Empty;
            input._syncing = false;
        }

        protected override void OnTextChanged(TextChangedEventArgs e)
        {
            base.OnTextChanged(e);
            if (_syncing) return;
            _syncing = true;
            // Value is always the raw text string here, with no mask and no conversion to another
            // type as in Infragistics' XamMaskedInput.
            Value = Text;
            _syncing = false;
        }
    }

    public class XamMaskedInput : ValueInput
    {
    }
}
