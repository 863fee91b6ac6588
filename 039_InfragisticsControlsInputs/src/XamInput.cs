/*
 * Wraps an inner input implementation object and exposes its state to WPF as dependency properties
 * and its notifications as CLR events. Data moves both ways. Setting a writable dependency
 * property runs its change callback, which hands the new value to SetInnerProperty along with a
 * setter lambda and the implementation's property name. When the implementation reports a change,
 * OnImplementation_PropertyChanged copies the value back and then raises OnPropertyChanged. The
 * four font properties are merged into the implementation's single TextStyle and split back out of
 * it. Events are hooked on the implementation only while they have at least one subscriber. The
 * constructors create the content grid that OnApplyTemplate later places in the PART_CONTENT
 * template part.
 */
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Controls.Theming;
using Infragistics.Controls.Theming.Implementation;
using Infragistics.Controls.Editors.Primitives;
using Infragistics.Controls.Inputs.ExportData;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using Infragistics;
namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Control over an Implementation.Input held in the base class's _implementation field. Each
    /// public property is backed by a dependency property that mirrors the implementation property
    /// of the same name, except the font properties, which share TextStyle.
    /// </summary>
    public class XamInput : XamInputGroupItem
    {
        /// <summary>
        /// Backing delegates for the custom events declared below. Each stays null until its first
        /// handler is added. Its change from null to non-null, or back, decides whether this
        /// control is subscribed to the matching implementation event.
        /// </summary>
        private InputChangeEventHandler _change;
        private InputChangeEventHandler _changing;
        private InputChangeEventHandler _compositionEnd;
        private EventHandler<EventArgs> _compositionStart;
        private EventHandler<EventArgs> _gotFocus;
        private KeyEventHandler _keyDown;
        private KeyEventHandler _keyPress;
        private KeyEventHandler _keyUp;
        private EventHandler<EventArgs> _lostFocus;
        private EventHandler<MouseButtonEventArgs> _mouseDown;
        private EventHandler<MouseButtonEventArgs> _mouseUp;
        /// <summary>
        /// Created once in OnCreateImplementation and passed to the implementation as its
        /// container. OnApplyTemplate moves it into PART_CONTENT each time a template is applied.
        /// </summary>
        private Grid _contentGrid;
        /// <summary>
        /// Read-only property whose key is private, so outside code can only read it.
        /// OnImplementation_PropertyChanged writes it from the implementation's ActualDensity. It
        /// has no change callback, so its value never flows back to the implementation.
        /// </summary>
        private static readonly DependencyPropertyKey ActualDensityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
              "ActualDensity", typeof(ControlDisplayDensity), typeof(XamInput), ControlDisplayDensity.Default, null);

        public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;
        /// <summary>
        /// Reports the implementation's ActualHoverTextColor. Its initial value is the
        /// implementation class's DefaultHoverTextColor, while the writable HoverTextColor starts
        /// as null. Before the first sync, reading this property therefore gives a brush even when
        /// HoverTextColor is unset.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
              "ActualHoverTextColor", typeof(Brush), typeof(XamInput), Infragistics.Controls.Inputs.Implementation.Input.DefaultHoverTextColor, null);

        public static readonly DependencyProperty ActualHoverTextColorProperty = ActualHoverTextColorPropertyKey.DependencyProperty;
        /// <summary>
        /// Read-only mirror of the implementation's ActualTextColor. It is seeded with the same
        /// DefaultTextColor that TextColor uses as its own default.
        /// </summary>
        private static readonly DependencyPropertyKey ActualTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
              "ActualTextColor", typeof(Brush), typeof(XamInput), Infragistics.Controls.Inputs.Implementation.Input.DefaultTextColor, null);

        public static readonly DependencyProperty ActualTextColorProperty = ActualTextColorPropertyKey.DependencyProperty;
        /// <summary>
        /// Every writable property follows this pattern: the callback casts the sender to XamInput
        /// and calls SetInnerProperty with the new value, a lambda that assigns it to
        /// Implementation, and the implementation's property name. WPF runs the callback only when
        /// the effective value changes. Writing back an equal value through SetCurrentValue in
        /// OnImplementation_PropertyChanged therefore does not call the implementation again.
        /// </summary>
        public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register(
              "BaseTheme", typeof(BaseControlTheme), typeof(XamInput), BaseControlTheme.Default, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme");
              });
        /// <summary>
        /// Density is the requested density; the implementation's resolved result is read back
        /// separately through ActualDensity.
        /// </summary>
        public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register(
              "Density", typeof(ControlDisplayDensity), typeof(XamInput), ControlDisplayDensity.Default, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.Density = (ControlDisplayDensity)v, "Density");
              });
        /// <summary>
        /// The implementation has no font-family property of its own. The callback rebuilds the
        /// whole TextStyle through FontUtil.SetFontFamily, passing the current TextStyle, the new
        /// family and the fallbacks 13, normal weight and normal style. It reports "TextStyle" as
        /// the inner property. The default family here is "Verdana", matching the fallback used by
        /// the other three font callbacks.
        /// </summary>
        public static readonly DependencyProperty FontFamilyProperty = DependencyPropertyUtilities.Register(
              "FontFamily", typeof(FontFamily), typeof(XamInput), new FontFamily("Verdana"), (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontFamily(c.Implementation.TextStyle, (FontFamily)v, 13, FontWeights.Normal, FontStyles.Normal), "TextStyle");
              });
        /// <summary>
        /// Example: setting FontSize to 16 calls FontUtil.SetFontSize(current TextStyle, 16,
        /// "Verdana", Normal, Normal) and stores the result in Implementation.TextStyle. The
        /// default of 13.0 matches the size fallback passed by the other font callbacks.
        /// </summary>
        public static readonly DependencyProperty FontSizeProperty = DependencyPropertyUtilities.Register(
              "FontSize", typeof(double), typeof(XamInput), 13.0, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontSize(c.Implementation.TextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "TextStyle");
              });
        /// <summary>
        /// Same TextStyle rebuild as FontSize, with "Verdana", 13 and normal weight as the
        /// fallbacks passed alongside the new style.
        /// </summary>
        public static readonly DependencyProperty FontStyleProperty = DependencyPropertyUtilities.Register(
              "FontStyle", typeof(FontStyle), typeof(XamInput), FontStyles.Normal, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontStyle(c.Implementation.TextStyle, (FontStyle)v, "Verdana", 13, FontWeights.Normal), "TextStyle");
              });
        /// <summary>
        /// Same TextStyle rebuild, with "Verdana", 13 and normal style as the fallbacks passed
        /// alongside the new weight.
        /// </summary>
        public static readonly DependencyProperty FontWeightProperty = DependencyPropertyUtilities.Register(
              "FontWeight", typeof(FontWeight), typeof(XamInput), FontWeights.Normal, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontWeight(c.Implementation.TextStyle, (FontWeight)v, "Verdana", 13, FontStyles.Normal), "TextStyle");
              });
        /// <summary>
        /// Read-only flag copied from the implementation's HasValue. It starts false and is changed
        /// only through its key, never by Value's callback directly.
        /// </summary>
        private static readonly DependencyPropertyKey HasValuePropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
              "HasValue", typeof(bool), typeof(XamInput), default(bool), null);

        public static readonly DependencyProperty HasValueProperty = HasValuePropertyKey.DependencyProperty;
        /// <summary>
        /// Defaults to null. What is actually shown on hover is read back through
        /// ActualHoverTextColor.
        /// </summary>
        public static readonly DependencyProperty HoverTextColorProperty = DependencyPropertyUtilities.Register(
              "HoverTextColor", typeof(Brush), typeof(XamInput), null, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.HoverTextColor = (Brush)v, "HoverTextColor");
              });
        public static readonly DependencyProperty IncludeLiteralsProperty = DependencyPropertyUtilities.Register(
              "IncludeLiterals", typeof(bool), typeof(XamInput), false, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.IncludeLiterals = (bool)v, "IncludeLiterals");
              });
        /// <summary>
        /// InputType is a free string passed to the implementation unchecked, with "text" as the
        /// default.
        /// </summary>
        public static readonly DependencyProperty InputTypeProperty = DependencyPropertyUtilities.Register(
              "InputType", typeof(string), typeof(XamInput), "text", (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.InputType = (string)v, "InputType");
              });
        public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register(
              "IsDisabled", typeof(bool), typeof(XamInput), false, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled");
              });
        public static readonly DependencyProperty IsHoverProperty = DependencyPropertyUtilities.Register(
              "IsHover", typeof(bool), typeof(XamInput), default(bool), (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.IsHover = (bool)v, "IsHover");
              });
        public static readonly DependencyProperty IsReadOnlyProperty = DependencyPropertyUtilities.Register(
              "IsReadOnly", typeof(bool), typeof(XamInput), default(bool), (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.IsReadOnly = (bool)v, "IsReadOnly");
              });
        /// <summary>
        /// Null by default; any string set here goes to the implementation unchanged.
        /// </summary>
        public static readonly DependencyProperty MaskProperty = DependencyPropertyUtilities.Register(
              "Mask", typeof(string), typeof(XamInput), null, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.Mask = (string)v, "Mask");
              });
        /// <summary>
        /// Defaults to "text", the same string InputType uses.
        /// </summary>
        public static readonly DependencyProperty PlaceholderProperty = DependencyPropertyUtilities.Register(
              "Placeholder", typeof(string), typeof(XamInput), "text", (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.Placeholder = (string)v, "Placeholder");
              });
        /// <summary>
        /// Typed as string, not char, with "_" as the default; the value is passed through without
        /// a length check.
        /// </summary>
        public static readonly DependencyProperty PromptCharProperty = DependencyPropertyUtilities.Register(
              "PromptChar", typeof(string), typeof(XamInput), "_", (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.PromptChar = (string)v, "PromptChar");
              });
        /// <summary>
        /// SelectionEnd and SelectionStart are pushed to the implementation one at a time, each
        /// through its own callback. SetSelectionRange sets both in a single implementation call
        /// instead.
        /// </summary>
        public static readonly DependencyProperty SelectionEndProperty = DependencyPropertyUtilities.Register(
              "SelectionEnd", typeof(int), typeof(XamInput), default(int), (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.SelectionEnd = (int)v, "SelectionEnd");
              });
        public static readonly DependencyProperty SelectionStartProperty = DependencyPropertyUtilities.Register(
              "SelectionStart", typeof(int), typeof(XamInput), default(int), (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.SelectionStart = (int)v, "SelectionStart");
              });
        /// <summary>
        /// True by default, unlike the other boolean flags in this class.
        /// </summary>
        public static readonly DependencyProperty ShowSpinnerProperty = DependencyPropertyUtilities.Register(
              "ShowSpinner", typeof(bool), typeof(XamInput), true, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.ShowSpinner = (bool)v, "ShowSpinner");
              });
        public static readonly DependencyProperty TextAlignmentProperty = DependencyPropertyUtilities.Register(
              "TextAlignment", typeof(HorizontalAlignment), typeof(XamInput), HorizontalAlignment.Left, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.TextAlignment = (HorizontalAlignment)v, "TextAlignment");
              });
        public static readonly DependencyProperty TextColorProperty = DependencyPropertyUtilities.Register(
              "TextColor", typeof(Brush), typeof(XamInput), Infragistics.Controls.Inputs.Implementation.Input.DefaultTextColor, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.TextColor = (Brush)v, "TextColor");
              });
        /// <summary>
        /// Null by default. The implementation's HasValue is mirrored separately into the read-only
        /// HasValue property.
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyPropertyUtilities.Register(
              "Value", typeof(string), typeof(XamInput), null, (d, e) =>
              {
                  XamInput.SetInnerProperty((XamInput)d, e.NewValue, (c, v) => c.Implementation.Value = (string)v, "Value");
              });
        /// <summary>
        /// Creates a fresh implementation and chains to the internal constructor, so both
        /// construction paths run OnCreateImplementation.
        /// </summary>
        public XamInput()
            : this(new Implementation.Input())
        {
        }
        /// <summary>
        /// The base constructor receives impl first, and the Implementation getter reads it back
        /// from base._implementation. OnCreateImplementation must therefore run after the base
        /// call, as it does here.
        /// </summary>
        internal XamInput(Infragistics.Controls.Inputs.Implementation.Input impl)
                 : base(impl)
        {
            OnCreateImplementation();
        }
        /// <summary>
        /// The private setter writes through the key, the same route
        /// OnImplementation_PropertyChanged uses.
        /// </summary>
        public ControlDisplayDensity ActualDensity
        {
            get
            {
                return (ControlDisplayDensity)GetValue(ActualDensityProperty);
            }
            private set
            {
                base.SetValue(ActualDensityPropertyKey, value);
            }
        }
        public System.Windows.Media.Brush ActualHoverTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(ActualHoverTextColorProperty);
            }
            private set
            {
                base.SetValue(ActualHoverTextColorPropertyKey, value);
            }
        }
        public System.Windows.Media.Brush ActualTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(ActualTextColorProperty);
            }
            private set
            {
                base.SetValue(ActualTextColorPropertyKey, value);
            }
        }
        public BaseControlTheme BaseTheme
        {
            get
            {
                return (BaseControlTheme)GetValue(BaseThemeProperty);
            }
            set
            {
                SetValue(BaseThemeProperty, value);
            }
        }
        public ControlDisplayDensity Density
        {
            get
            {
                return (ControlDisplayDensity)GetValue(DensityProperty);
            }
            set
            {
                SetValue(DensityProperty, value);
            }
        }
        public System.Windows.Media.FontFamily FontFamily
        {
            get
            {
                return (System.Windows.Media.FontFamily)GetValue(FontFamilyProperty);
            }
            set
            {
                SetValue(FontFamilyProperty, value);
            }
        }
        public double FontSize
        {
            get
            {
                return (double)GetValue(FontSizeProperty);
            }
            set
            {
                SetValue(FontSizeProperty, value);
            }
        }
        public System.Windows.FontStyle FontStyle
        {
            get
            {
                return (System.Windows.FontStyle)GetValue(FontStyleProperty);
            }
            set
            {
                SetValue(FontStyleProperty, value);
            }
        }
        public System.Windows.FontWeight FontWeight
        {
            get
            {
                return (System.Windows.FontWeight)GetValue(FontWeightProperty);
            }
            set
            {
                SetValue(FontWeightProperty, value);
            }
        }
        /// <summary>
        /// The private setter writes through HasValuePropertyKey; public code can only read
        /// HasValue.
        /// </summary>
        public bool HasValue
        {
            get
            {
                return (bool)GetValue(HasValueProperty);
            }
            private set
            {
                SetValue(HasValuePropertyKey, value);
            }
        }
        public System.Windows.Media.Brush HoverTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(HoverTextColorProperty);
            }
            set
            {
                SetValue(HoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// Casts base._implementation to Input on every access. The cast holds because both
        /// constructors pass an Input to the base.
        /// </summary>
        internal Implementation.Input Implementation
        {
            get
            {
                return (Infragistics.Controls.Inputs.Implementation.Input)base._implementation;
            }
        }
        public bool IncludeLiterals
        {
            get
            {
                return (bool)GetValue(IncludeLiteralsProperty);
            }
            set
            {
                SetValue(IncludeLiteralsProperty, value);
            }
        }
        public string InputType
        {
            get
            {
                return (string)GetValue(InputTypeProperty);
            }
            set
            {
                SetValue(InputTypeProperty, value);
            }
        }
        public bool IsDisabled
        {
            get
            {
                return (bool)GetValue(IsDisabledProperty);
            }
            set
            {
                SetValue(IsDisabledProperty, value);
            }
        }
        public bool IsHover
        {
            get
            {
                return (bool)GetValue(IsHoverProperty);
            }
            set
            {
                SetValue(IsHoverProperty, value);
            }
        }
        public bool IsReadOnly
        {
            get
            {
                return (bool)GetValue(IsReadOnlyProperty);
            }
            set
            {
                SetValue(IsReadOnlyProperty, value);
            }
        }
        public string Mask
        {
            get
            {
                return (string)GetValue(MaskProperty);
            }
            set
            {
                SetValue(MaskProperty, value);
            }
        }
        public string Placeholder
        {
            get
            {
                return (string)GetValue(PlaceholderProperty);
            }
            set
            {
                SetValue(PlaceholderProperty, value);
            }
        }
        public string PromptChar
        {
            get
            {
                return (string)GetValue(PromptCharProperty);
            }
            set
            {
                SetValue(PromptCharProperty, value);
            }
        }
        public int SelectionEnd
        {
            get
            {
                return (int)GetValue(SelectionEndProperty);
            }
            set
            {
                SetValue(SelectionEndProperty, value);
            }
        }
        public int SelectionStart
        {
            get
            {
                return (int)GetValue(SelectionStartProperty);
            }
            set
            {
                SetValue(SelectionStartProperty, value);
            }
        }
        public bool ShowSpinner
        {
            get
            {
                return (bool)GetValue(ShowSpinnerProperty);
            }
            set
            {
                SetValue(ShowSpinnerProperty, value);
            }
        }
        public System.Windows.HorizontalAlignment TextAlignment
        {
            get
            {
                return (System.Windows.HorizontalAlignment)GetValue(TextAlignmentProperty);
            }
            set
            {
                SetValue(TextAlignmentProperty, value);
            }
        }
        public System.Windows.Media.Brush TextColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(TextColorProperty);
            }
            set
            {
                SetValue(TextColorProperty, value);
            }
        }
        public string Value
        {
            get
            {
                return (string)GetValue(ValueProperty);
            }
            set
            {
                SetValue(ValueProperty, value);
            }
        }
        /// <summary>
        /// Removes focus through the implementation; this class adds no checks or state of its own.
        /// </summary>
        public void Blur()
        {
            this.Implementation.Blur();
        }
        /// <summary>
        /// Both export methods return whatever the implementation builds, without going through the
        /// dependency properties.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            return this.Implementation.ExportSerializedVisualModel();
        }
        public InputVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }
        /// <summary>
        /// Forwarded to the implementation; it pairs with OnDetachedFromUI.
        /// </summary>
        public void OnAttachedToUI()
        {
            this.Implementation.OnAttachedToUI();
        }
        /// <summary>
        /// Runs once per instance from the constructor, before any template is applied.
        /// </summary>
        private void OnCreateImplementation()
        {
            // Makes WPF look up the default style keyed by XamInput rather than by a base type.
            DefaultStyleKey = typeof(XamInput);
            // Size changes are passed on to the implementation's view in XamInput_SizeChanged.
            this.SizeChanged += XamInput_SizeChanged;
            _contentGrid = new Grid();
            // The implementation gets its container right away, before PART_CONTENT exists.
            // OnApplyTemplate only reparents this same grid later.
            this.Implementation.ProvideContainer(_contentGrid);
        }
        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }
        /// <summary>
        /// Copies implementation values back into this control's dependency properties, then lets
        /// the base class handle the change, then raises OnPropertyChanged.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name means "everything may have changed" and takes the full-refresh
            // branch below.
            bool e = string.IsNullOrEmpty(propertyName);
            if (e == false)
            {
                // Names not listed here are ignored by this switch. They still reach the base call
                // and the notification switch below.
                switch (propertyName)
                {
                    // Read-only properties are written with SetValue through their private keys.
                    // Writable ones use SetCurrentValue, which changes the effective value without
                    // replacing a local value or binding set by the application.
                    case "ActualDensity":
                        SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        break;
                    case "ActualHoverTextColor":
                        SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                        break;
                    case "ActualTextColor":
                        SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                        break;
                    case "BaseTheme":
                        SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "Density":
                        SetCurrentValue(DensityProperty, this.Implementation.Density);
                        break;
                    case "HasValue":
                        SetValue(HasValuePropertyKey, this.Implementation.HasValue);
                        break;
                    case "HoverTextColor":
                        SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                        break;
                    case "IncludeLiterals":
                        SetCurrentValue(IncludeLiteralsProperty, this.Implementation.IncludeLiterals);
                        break;
                    case "InputType":
                        SetCurrentValue(InputTypeProperty, this.Implementation.InputType);
                        break;
                    case "IsDisabled":
                        SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHover":
                        SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                        break;
                    case "IsReadOnly":
                        SetCurrentValue(IsReadOnlyProperty, this.Implementation.IsReadOnly);
                        break;
                    case "Mask":
                        SetCurrentValue(MaskProperty, this.Implementation.Mask);
                        break;
                    case "Placeholder":
                        SetCurrentValue(PlaceholderProperty, this.Implementation.Placeholder);
                        break;
                    case "PromptChar":
                        SetCurrentValue(PromptCharProperty, this.Implementation.PromptChar);
                        break;
                    case "SelectionEnd":
                        SetCurrentValue(SelectionEndProperty, this.Implementation.SelectionEnd);
                        break;
                    case "SelectionStart":
                        SetCurrentValue(SelectionStartProperty, this.Implementation.SelectionStart);
                        break;
                    case "ShowSpinner":
                        SetCurrentValue(ShowSpinnerProperty, this.Implementation.ShowSpinner);
                        break;
                    case "TextAlignment":
                        SetCurrentValue(TextAlignmentProperty, this.Implementation.TextAlignment);
                        break;
                    case "TextColor":
                        SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                        break;
                    // One TextStyle change updates all four font properties. Each value is read
                    // through FontUtil with the same fallbacks the setter callbacks use
                    // ("Verdana", 13, normal weight, normal style).
                    case "TextStyle":
                        SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                        SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13));
                        SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                        SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                        break;
                    case "Value":
                        SetCurrentValue(ValueProperty, this.Implementation.Value);
                        break;
                }
            }
            else
            {
                // Full refresh covering every property handled in the switch above, in roughly the
                // same order, with TextStyle again split into its four font properties.
                SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                SetCurrentValue(DensityProperty, this.Implementation.Density);
                SetValue(HasValuePropertyKey, this.Implementation.HasValue);
                SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                SetCurrentValue(IncludeLiteralsProperty, this.Implementation.IncludeLiterals);
                SetCurrentValue(InputTypeProperty, this.Implementation.InputType);
                SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                SetCurrentValue(IsReadOnlyProperty, this.Implementation.IsReadOnly);
                SetCurrentValue(MaskProperty, this.Implementation.Mask);
                SetCurrentValue(PlaceholderProperty, this.Implementation.Placeholder);
                SetCurrentValue(PromptCharProperty, this.Implementation.PromptChar);
                SetCurrentValue(SelectionEndProperty, this.Implementation.SelectionEnd);
                SetCurrentValue(SelectionStartProperty, this.Implementation.SelectionStart);
                SetCurrentValue(ShowSpinnerProperty, this.Implementation.ShowSpinner);
                SetCurrentValue(TextAlignmentProperty, this.Implementation.TextAlignment);
                SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13));
                SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                SetCurrentValue(ValueProperty, this.Implementation.Value);
            }
            // Called after the dependency properties hold the new values, so the base class sees
            // this control already in sync.
            base.OnImplementation_PropertyChanged(propertyName);
            // Notification pass. A TextStyle change is reported as four font-property names, since
            // TextStyle is not a property of this control. Each other listed name is raised
            // unchanged. A null or empty name matches no case here, so the full refresh raises
            // nothing from this switch.
            switch (propertyName)
            {
                case "TextStyle":
                    this.OnPropertyChanged("FontFamily");
                    this.OnPropertyChanged("FontSize");
                    this.OnPropertyChanged("FontWeight");
                    this.OnPropertyChanged("FontStyle");
                    break;
                case "BaseTheme":
                case "InputType":
                case "TextColor":
                case "ActualDensity":
                case "TextAlignment":
                case "ActualHoverTextColor":
                case "ActualTextColor":
                case "IncludeLiterals":
                case "Density":
                case "IsHover":
                case "HasValue":
                case "HoverTextColor":
                case "SelectionStart":
                case "IsDisabled":
                case "IsReadOnly":
                case "PromptChar":
                case "Mask":
                case "Placeholder":
                case "ShowSpinner":
                case "SelectionEnd":
                case "Value":
                    this.OnPropertyChanged(propertyName);
                    break;
            }
        }
        /// <summary>
        /// Hands a caller-supplied container to the implementation, the same call
        /// OnCreateImplementation makes with _contentGrid.
        /// </summary>
        public void ProvideContainer(object container)
        {
            this.Implementation.ProvideContainer(container);
        }
        /// <summary>
        /// Select, and SetSelectionRange below, act on the implementation directly. Changes it
        /// reports come back through OnImplementation_PropertyChanged into SelectionStart and
        /// SelectionEnd.
        /// </summary>
        public void Select()
        {
            this.Implementation.Select();
        }
        public void SetSelectionRange(int selectionStart, int selectionEnd)
        {
            this.Implementation.SetSelectionRange(selectionStart, selectionEnd);
        }
        /// <summary>
        /// Handler attached to the implementation's Change event. It converts the implementation's
        /// argument object to the public InputChangeEventArgs through
        /// WidgetUtilities.ToExternalObject and a cast, then calls the virtual overload.
        /// </summary>
        private void OnChange(object sender, Implementation.InputChangeEventArgs args)
        {
            OnChange((InputChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
        }
        /// <summary>
        /// The delegate is copied into a local before the null check, so a handler removed between
        /// the check and the call cannot leave a null invocation. The sender passed on is this
        /// control, not the implementation.
        /// </summary>
        protected virtual void OnChange(InputChangeEventArgs e)
        {
            var h = _change;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Subscribers are kept in _change. The implementation sees at most one subscription from
        /// this control, however many handlers are attached here.
        /// </summary>
        public event InputChangeEventHandler Change
        {
            add
            {
                var _prev = _change;
                _change += value;
                // Hooks the implementation only on the first handler, when _change goes from null
                // to non-null. With two handlers added, the implementation is subscribed once.
                if ((_change != null && _prev == null))
                {
                    this.Implementation.Change += OnChange;
                }
            }
            remove
            {
                var _prev = _change;
                _change -= value;
                // Unhooks only when the last handler leaves. Removing a handler that was never
                // added leaves _change as it was, so no transition occurs and nothing is unhooked.
                if ((_change == null && _prev != null))
                {
                    this.Implementation.Change -= OnChange;
                }
            }
        }
        /// <summary>
        /// Same conversion as OnChange, for the Changing notification.
        /// </summary>
        private void OnChanging(object sender, Implementation.InputChangeEventArgs args)
        {
            OnChanging((InputChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
        }
        protected virtual void OnChanging(InputChangeEventArgs e)
        {
            var h = _changing;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same lazy hook-and-unhook scheme as Change, keyed on _changing.
        /// </summary>
        public event InputChangeEventHandler Changing
        {
            add
            {
                var _prev = _changing;
                _changing += value;
                if ((_changing != null && _prev == null))
                {
                    this.Implementation.Changing += OnChanging;
                }
            }
            remove
            {
                var _prev = _changing;
                _changing -= value;
                if ((_changing == null && _prev != null))
                {
                    this.Implementation.Changing -= OnChanging;
                }
            }
        }
        /// <summary>
        /// Same conversion as OnChange, for CompositionEnd, which carries InputChangeEventArgs.
        /// </summary>
        private void OnCompositionEnd(object sender, Implementation.InputChangeEventArgs args)
        {
            OnCompositionEnd((InputChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
        }
        protected virtual void OnCompositionEnd(InputChangeEventArgs e)
        {
            var h = _compositionEnd;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same lazy hook-and-unhook scheme, keyed on _compositionEnd.
        /// </summary>
        public event InputChangeEventHandler CompositionEnd
        {
            add
            {
                var _prev = _compositionEnd;
                _compositionEnd += value;
                if ((_compositionEnd != null && _prev == null))
                {
                    this.Implementation.CompositionEnd += OnCompositionEnd;
                }
            }
            remove
            {
                var _prev = _compositionEnd;
                _compositionEnd -= value;
                if ((_compositionEnd == null && _prev != null))
                {
                    this.Implementation.CompositionEnd -= OnCompositionEnd;
                }
            }
        }
        /// <summary>
        /// CompositionStart carries plain EventArgs, so the argument is passed on without
        /// conversion.
        /// </summary>
        private void OnCompositionStart(object sender, EventArgs e)
        {
            OnCompositionStart(e);
        }
        protected virtual void OnCompositionStart(EventArgs e)
        {
            var h = _compositionStart;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same lazy hook-and-unhook scheme, keyed on _compositionStart.
        /// </summary>
        public event EventHandler<EventArgs> CompositionStart
        {
            add
            {
                var _prev = _compositionStart;
                _compositionStart += value;
                if ((_compositionStart != null && _prev == null))
                {
                    this.Implementation.CompositionStart += OnCompositionStart;
                }
            }
            remove
            {
                var _prev = _compositionStart;
                _compositionStart -= value;
                if ((_compositionStart == null && _prev != null))
                {
                    this.Implementation.CompositionStart -= OnCompositionStart;
                }
            }
        }
        /// <summary>
        /// Forwards the implementation's focus notification with its EventArgs unchanged.
        /// </summary>
        private void OnGotFocus(object sender, EventArgs e)
        {
            OnGotFocus(e);
        }
        protected virtual void OnGotFocus(EventArgs e)
        {
            var h = _gotFocus;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Because this event shares the name GotFocus with an inherited member, code that holds a
        /// XamInput reference subscribes here. It then receives the implementation's notification
        /// with EventHandler&lt;EventArgs&gt; and this control as sender.
        /// </summary>
        public event EventHandler<EventArgs> GotFocus
        {
            add
            {
                var _prev = _gotFocus;
                _gotFocus += value;
                if ((_gotFocus != null && _prev == null))
                {
                    this.Implementation.GotFocus += OnGotFocus;
                }
            }
            remove
            {
                var _prev = _gotFocus;
                _gotFocus -= value;
                if ((_gotFocus == null && _prev != null))
                {
                    this.Implementation.GotFocus -= OnGotFocus;
                }
            }
        }
        /// <summary>
        /// Key handlers pass the implementation's KeyEventArgs through as is. Unlike the change
        /// events, no conversion step is needed.
        /// </summary>
        private void OnKeyDown(object sender, KeyEventArgs args)
        {
            OnKeyDown(args);
        }
        protected virtual void OnKeyDown(KeyEventArgs e)
        {
            var h = _keyDown;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same lazy hook-and-unhook scheme, keyed on _keyDown.
        /// </summary>
        public event KeyEventHandler KeyDown
        {
            add
            {
                var _prev = _keyDown;
                _keyDown += value;
                if ((_keyDown != null && _prev == null))
                {
                    this.Implementation.KeyDown += OnKeyDown;
                }
            }
            remove
            {
                var _prev = _keyDown;
                _keyDown -= value;
                if ((_keyDown == null && _prev != null))
                {
                    this.Implementation.KeyDown -= OnKeyDown;
                }
            }
        }
        private void OnKeyPress(object sender, KeyEventArgs args)
        {
            OnKeyPress(args);
        }
        protected virtual void OnKeyPress(KeyEventArgs e)
        {
            var h = _keyPress;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// KeyPress uses the same KeyEventHandler type and scheme as KeyDown, keyed on _keyPress.
        /// </summary>
        public event KeyEventHandler KeyPress
        {
            add
            {
                var _prev = _keyPress;
                _keyPress += value;
                if ((_keyPress != null && _prev == null))
                {
                    this.Implementation.KeyPress += OnKeyPress;
                }
            }
            remove
            {
                var _prev = _keyPress;
                _keyPress -= value;
                if ((_keyPress == null && _prev != null))
                {
                    this.Implementation.KeyPress -= OnKeyPress;
                }
            }
        }
        private void OnKeyUp(object sender, KeyEventArgs args)
        {
            OnKeyUp(args);
        }
        protected virtual void OnKeyUp(KeyEventArgs e)
        {
            var h = _keyUp;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same scheme, keyed on _keyUp.
        /// </summary>
        public event KeyEventHandler KeyUp
        {
            add
            {
                var _prev = _keyUp;
                _keyUp += value;
                if ((_keyUp != null && _prev == null))
                {
                    this.Implementation.KeyUp += OnKeyUp;
                }
            }
            remove
            {
                var _prev = _keyUp;
                _keyUp -= value;
                if ((_keyUp == null && _prev != null))
                {
                    this.Implementation.KeyUp -= OnKeyUp;
                }
            }
        }
        private void OnLostFocus(object sender, EventArgs e)
        {
            OnLostFocus(e);
        }
        protected virtual void OnLostFocus(EventArgs e)
        {
            var h = _lostFocus;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same scheme as GotFocus, keyed on _lostFocus. With a XamInput reference, this
        /// declaration is the one that subscribers reach.
        /// </summary>
        public event EventHandler<EventArgs> LostFocus
        {
            add
            {
                var _prev = _lostFocus;
                _lostFocus += value;
                if ((_lostFocus != null && _prev == null))
                {
                    this.Implementation.LostFocus += OnLostFocus;
                }
            }
            remove
            {
                var _prev = _lostFocus;
                _lostFocus -= value;
                if ((_lostFocus == null && _prev != null))
                {
                    this.Implementation.LostFocus -= OnLostFocus;
                }
            }
        }
        /// <summary>
        /// Mouse handlers pass MouseButtonEventArgs through unchanged.
        /// </summary>
        private void OnMouseDown(object sender, MouseButtonEventArgs e)
        {
            OnMouseDown(e);
        }
        protected virtual void OnMouseDown(MouseButtonEventArgs e)
        {
            var h = _mouseDown;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same lazy hook-and-unhook scheme, keyed on _mouseDown, with
        /// EventHandler&lt;MouseButtonEventArgs&gt; rather than a routed handler.
        /// </summary>
        public event EventHandler<MouseButtonEventArgs> MouseDown
        {
            add
            {
                var _prev = _mouseDown;
                _mouseDown += value;
                if ((_mouseDown != null && _prev == null))
                {
                    this.Implementation.MouseDown += OnMouseDown;
                }
            }
            remove
            {
                var _prev = _mouseDown;
                _mouseDown -= value;
                if ((_mouseDown == null && _prev != null))
                {
                    this.Implementation.MouseDown -= OnMouseDown;
                }
            }
        }
        private void OnMouseUp(object sender, MouseButtonEventArgs e)
        {
            OnMouseUp(e);
        }
        protected virtual void OnMouseUp(MouseButtonEventArgs e)
        {
            var h = _mouseUp;
            if (h != null)
            {
                h(this, e);
            }
        }
        /// <summary>
        /// Same scheme, keyed on _mouseUp.
        /// </summary>
        public event EventHandler<MouseButtonEventArgs> MouseUp
        {
            add
            {
                var _prev = _mouseUp;
                _mouseUp += value;
                if ((_mouseUp != null && _prev == null))
                {
                    this.Implementation.MouseUp += OnMouseUp;
                }
            }
            remove
            {
                var _prev = _mouseUp;
                _mouseUp -= value;
                if ((_mouseUp == null && _prev != null))
                {
                    this.Implementation.MouseUp -= OnMouseUp;
                }
            }
        }
        /// <summary>
        /// Subscribed in OnCreateImplementation. It passes only the new size to the
        /// implementation's view, not the previous size.
        /// </summary>
        void XamInput_SizeChanged(System.Object sender, System.Windows.SizeChangedEventArgs e)
        {
            Implementation.View.NotifySizeChanged(e.NewSize);
        }
        /// <summary>
        /// Can run more than once, for example when the template is replaced, so the grid is moved
        /// rather than recreated.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // A WPF element can have only one logical parent. The grid is detached from the
            // previous ContentControl first, or assigning it to the new one would fail.
            if (this.RootContent != null)
                this.RootContent.Content = null;
            // The template must supply a ContentControl named PART_CONTENT. If it is missing,
            // GetTemplateChild returns null and the next line throws. If it has another type, the
            // cast throws.
            this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            this.RootContent.Content = _contentGrid;
        }
        /// <summary>
        /// The ContentControl currently hosting _contentGrid. It is null until the first
        /// OnApplyTemplate call.
        /// </summary>
        internal ContentControl RootContent { get; set; }
    }
}
