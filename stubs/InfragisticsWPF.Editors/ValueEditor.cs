// Stand-in for Infragistics.Windows.Editors.ValueEditor and its masked/numeric editors (InfragisticsWPF.Editors):
// plain WPF TextBoxes whose Value follows the text, converted to ValueType.
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Windows.Editors.Events;

namespace Infragistics.Windows.Editors
{
    /// <summary>
    /// A WPF TextBox in this stub, so Text and its other members come from TextBox; Infragistics'
    /// ValueEditor is not a TextBox.
    /// </summary>
    public class ValueEditor : TextBox
    {
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register(
            "Value", typeof(object), typeof(ValueEditor),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, OnValuePropertyChanged));

        public static readonly DependencyProperty ValueTypeProperty = DependencyProperty.Register(
            "ValueType", typeof(Type), typeof(ValueEditor), new FrameworkPropertyMetadata(typeof(string)));

        public static readonly DependencyProperty ValueConstraintProperty = DependencyProperty.Register(
            "ValueConstraint", typeof(ValueConstraint), typeof(ValueEditor), new FrameworkPropertyMetadata(null));

        public static readonly DependencyProperty FormatProviderProperty = DependencyProperty.Register(
            "FormatProvider", typeof(IFormatProvider), typeof(ValueEditor), new FrameworkPropertyMetadata(null, OnFormatChanged));

        public static readonly DependencyProperty InheritNullableProperty = DependencyProperty.Register(
            "InheritNullable", typeof(bool), typeof(ValueEditor), new FrameworkPropertyMetadata(true));

        public static readonly RoutedEvent ValueChangedEvent = EventManager.RegisterRoutedEvent(
            "ValueChanged", RoutingStrategy.Bubble, typeof(RoutedPropertyChangedEventHandler<object>), typeof(ValueEditor));
        public static readonly RoutedEvent EditModeStartedEvent = EventManager.RegisterRoutedEvent(
            "EditModeStarted", RoutingStrategy.Bubble, typeof(EventHandler<EditModeStartedEventArgs>), typeof(ValueEditor));
        public static readonly RoutedEvent EditModeEndingEvent = EventManager.RegisterRoutedEvent(
            "EditModeEnding", RoutingStrategy.Bubble, typeof(EventHandler<EditModeEndingEventArgs>), typeof(ValueEditor));
        public static readonly RoutedEvent EditModeEndedEvent = EventManager.RegisterRoutedEvent(
            "EditModeEnded", RoutingStrategy.Bubble, typeof(EventHandler<EditModeEndedEventArgs>), typeof(ValueEditor));

        private bool _syncing;
        private bool _textConverts = true;

        /// <summary>The value the editor held when its edit mode started.</summary>
        public object OriginalValue { get; private set; }

        /// <summary>The format string the value is shown with.</summary>
        public string Format { get; set; }

        public object Value { get => GetValue(ValueProperty); set => SetValue(ValueProperty, value); }
        public Type ValueType { get => (Type)GetValue(ValueTypeProperty); set => SetValue(ValueTypeProperty, value); }
        public ValueConstraint ValueConstraint { get => (ValueConstraint)GetValue(ValueConstraintProperty); set => SetValue(ValueConstraintProperty, value); }
        public IFormatProvider FormatProvider { get => (IFormatProvider)GetValue(FormatProviderProperty); set => SetValue(FormatProviderProperty, value); }
        public bool InheritNullable { get => (bool)GetValue(InheritNullableProperty); set => SetValue(InheritNullableProperty, value); }

        public bool IsInEditMode { get; private set; }

        /// <summary>True when the text converts to ValueType and the value meets ValueConstraint.</summary>
        public bool IsValueValid => _textConverts && (ValueConstraint == null || ValueConstraint.Validate(Value, ValueType));

        public event RoutedPropertyChangedEventHandler<object> ValueChanged { add => AddHandler(ValueChangedEvent, value); remove => RemoveHandler(ValueChangedEvent, value); }
        public event EventHandler<EditModeStartedEventArgs> EditModeStarted { add => AddHandler(EditModeStartedEvent, value); remove => RemoveHandler(EditModeStartedEvent, value); }
        public event EventHandler<EditModeEndingEventArgs> EditModeEnding { add => AddHandler(EditModeEndingEvent, value); remove => RemoveHandler(EditModeEndingEvent, value); }
        public event EventHandler<EditModeEndedEventArgs> EditModeEnded { add => AddHandler(EditModeEndedEvent, value); remove => RemoveHandler(EditModeEndedEvent, value); }

        private IFormatProvider Provider => FormatProvider ?? CultureInfo.CurrentCulture;

        private static void OnValuePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var editor = (ValueEditor)d;
            if (!editor._syncing)
            {
                editor._syncing = true;
                // Format is ignored here: the text is the value converted through the provider
                // alone, whereas Infragistics' editors show the value through Format.
                editor.Text = Convert.ToString(e.NewValue, editor.Provider) ?? string.Empty;
                editor._textConverts = true;
                editor._syncing = false;
            }
            editor.RaiseEvent(new RoutedPropertyChangedEventArgs<object>(e.OldValue, e.NewValue, ValueChangedEvent));
        }

        private static void OnFormatChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var editor = (ValueEditor)d;
            if (editor.Value == null) return;
            editor._syncing = true;
            editor.Text = Convert.ToString(editor.Value, editor.Provider);
            editor._syncing = false;
        }

        protected override void OnTextChanged(TextChangedEventArgs e)
        {
            base.OnTextChanged(e);
            if (_syncing) return;
            object newValue = null;
            _textConverts = true;
            if (!string.IsNullOrWhiteSpace(Text))
            {
                try
                {
                    Type t = ValueType ?? typeof(string);
                    t = Nullable.GetUnderlyingType(t) ?? t;
                    newValue = Convert.ChangeType(Text.Trim(), t, Provider);
                }
                catch (Exception) { _textConverts = false; return; }
            }
            _syncing = true;
            Value = newValue;
            _syncing = false;
        }

        protected override void OnGotKeyboardFocus(KeyboardFocusChangedEventArgs e)
        {
            base.OnGotKeyboardFocus(e);
            if (IsInEditMode || IsReadOnly) return;
            IsInEditMode = true;
            OriginalValue = Value;
            RaiseEvent(new EditModeStartedEventArgs(EditModeStartedEvent, this));
        }

        protected override void OnLostKeyboardFocus(KeyboardFocusChangedEventArgs e)
        {
            base.OnLostKeyboardFocus(e);
            if (!IsInEditMode) return;
            var ending = new EditModeEndingEventArgs(EditModeEndingEvent, this);
            RaiseEvent(ending);
            if (ending.Cancel) return;
            IsInEditMode = false;
            RaiseEvent(new EditModeEndedEventArgs(EditModeEndedEvent, this));
        }
    }

    /// <summary>How masked text is shown or stored (names as in Infragistics' MaskMode).</summary>
    public enum MaskMode { Raw, IncludeLiterals, IncludePromptChars, IncludeBoth, IncludeLiteralsWithPadding }

    public class XamMaskedEditor : ValueEditor
    {
        public static readonly DependencyProperty MaskProperty = DependencyProperty.Register(
            "Mask", typeof(string), typeof(XamMaskedEditor), new FrameworkPropertyMetadata(null));
        public static readonly DependencyProperty DataModeProperty = DependencyProperty.Register(
            "DataMode", typeof(MaskMode), typeof(XamMaskedEditor), new FrameworkPropertyMetadata(MaskMode.Raw));
        public static readonly DependencyProperty DisplayModeProperty = DependencyProperty.Register(
            "DisplayMode", typeof(MaskMode), typeof(XamMaskedEditor), new FrameworkPropertyMetadata(MaskMode.IncludeLiterals));

        /// <summary>
        /// Mask, DataMode and DisplayMode are only stored: typed text is neither checked against
        /// the mask nor reshaped by it, unlike Infragistics' masked editor, which enforces the
        /// mask.
        /// </summary>
        public string Mask { get => (string)GetValue(MaskProperty); set => SetValue(MaskProperty, value); }
        public MaskMode DataMode { get => (MaskMode)GetValue(DataModeProperty); set => SetValue(DataModeProperty, value); }
        public MaskMode DisplayMode { get => (MaskMode)GetValue(DisplayModeProperty); set => SetValue(DisplayModeProperty, value); }
    }

    /// <summary>Whether spinning past MinValue/MaxValue wraps round.</summary>
    public enum SpinWrapType { NoWrap, WrapWithMinMax }

    public class XamNumericEditor : XamMaskedEditor
    {
        static XamNumericEditor()
        {
            ValueTypeProperty.OverrideMetadata(typeof(XamNumericEditor), new FrameworkPropertyMetadata(typeof(double)));
        }

        public static readonly DependencyProperty MinValueProperty = DependencyProperty.Register(
            "MinValue", typeof(object), typeof(XamNumericEditor), new FrameworkPropertyMetadata(null));
        public static readonly DependencyProperty MaxValueProperty = DependencyProperty.Register(
            "MaxValue", typeof(object), typeof(XamNumericEditor), new FrameworkPropertyMetadata(null));
        public static readonly DependencyProperty SpinIncrementProperty = DependencyProperty.Register(
            "SpinIncrement", typeof(object), typeof(XamNumericEditor), new FrameworkPropertyMetadata(null));
        public static readonly DependencyProperty SpinWrapTypeProperty = DependencyProperty.Register(
            "SpinWrapType", typeof(SpinWrapType), typeof(XamNumericEditor), new FrameworkPropertyMetadata(SpinWrapType.NoWrap));

        public object MinValue { get => GetValue(MinValueProperty); set => SetValue(MinValueProperty, value); }
        public object MaxValue { get => GetValue(MaxValueProperty); set => SetValue(MaxValueProperty, value); }
        /// <summary>
        /// Only stored: this stub has no spin buttons or spin keys, so SpinIncrement and
        /// SpinWrapType change nothing.
        /// </summary>
        public object SpinIncrement { get => GetValue(SpinIncrementProperty); set => SetValue(SpinIncrementProperty, value); }
        public SpinWrapType SpinWrapType { get => (SpinWrapType)GetValue(SpinWrapTypeProperty); set => SetValue(SpinWrapTypeProperty, value); }
    }
}
