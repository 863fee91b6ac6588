/*
 * Wraps an implementation label object in a WPF control and mirrors its settings as dependency
 * properties. When a settable property changes, its registered callback passes the new value, a
 * setter lambda and a property name to SetInnerProperty, so the value is written into
 * Implementation. In the other direction, OnImplementation_PropertyChanged copies values from
 * Implementation back into the dependency properties and then raises OnPropertyChanged under the
 * public names. The read-only "Actual" properties get their values only from Implementation,
 * through private keys. The control owns a Grid that it gives to Implementation as its container
 * during construction, puts into the template's PART_CONTENT part in OnApplyTemplate, and forwards
 * its own size changes to the implementation's view.
 */
namespace Infragistics.Controls.Inputs
{
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;
    using System.Windows.Media.Animation;
    using Infragistics.Controls.Inputs.Implementation;
    using Infragistics.Controls.Theming.Implementation;
    using Infragistics.Controls.Inputs.ExportData;

    /// <summary>
    /// Represents a control that displays static text.
    /// </summary>
    public class XamLabel : XamInputGroupItem
    {
        /// <summary>
        /// The single container created in OnCreateImplementation and given to Implementation
        /// through ProvideContainer. OnApplyTemplate moves this same instance into whichever
        /// content part the current template supplies, so Implementation keeps the same container
        /// object when the template is applied again.
        /// </summary>
        private System.Windows.Controls.Grid _contentGrid;
        /// <summary>
        /// Creates an instance of the <see cref="XamLabel" /> class.
        /// </summary>
        public XamLabel()
            : this(new Implementation.Label())
        {
        }

        /// <summary>
        /// Creates an instance of the <see cref="XamLabel" /> class around the given implementation.
        /// </summary>
        /// <param name="impl">The implementation object that renders the label.</param>
        internal XamLabel(Implementation.Label impl)
            : base(impl)
        {
            // OnCreateImplementation works through the Implementation property, so it is called
            // here, after the base constructor has received impl, and before any caller can touch
            // the new instance.
            this.OnCreateImplementation();
        }

        /// <summary>
        /// Read-only registration, so only code holding this key can write ActualDensity;
        /// OnImplementation_PropertyChanged writes it from Implementation.ActualDensity. Until the
        /// first sync it reads Medium, while the settable Density property starts at Default, so
        /// the two can differ.
        /// </summary>
        private static readonly DependencyPropertyKey ActualDensityPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(
                "ActualDensity",
                typeof(ControlDisplayDensity),
                typeof(XamLabel),
                ControlDisplayDensity.Medium);

        /// <summary>
        /// Identifies the ActualDensity dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns the actual <see cref="ControlDisplayDensity"/> value being displayed for this control. 
        /// </summary>
        public ControlDisplayDensity ActualDensity
        {
            get
            {
                return (ControlDisplayDensity)this.GetValue(ActualDensityProperty);
            }
            private set
            {
                this.SetValue(ActualDensityPropertyKey, value);
            }
        }

        /// <summary>
        /// The default brush is computed once, when this static field is initialized, by passing
        /// the implementation's _initialTheme and its Material light and Denali light highlight
        /// colors to ThemeResolver.ResolveBrush. After construction the value comes only from
        /// Implementation.ActualHighlightTextColor.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHighlightTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(
                "ActualHighlightTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation
                .Label._initialTheme, Infragistics.Controls.Inputs.Implementation.Label.DefaultMaterialLightHighlightTextColor, Infragistics.Controls.Inputs.Implementation
                .Label.DefaultDenaliLightHighlightTextColor));

        /// <summary>
        /// Identifies the ActualHighlightTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualHighlightTextColorProperty = ActualHighlightTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns the actual <see cref="HighlightTextColor"/> value being displayed for this control. 
        /// </summary>
        public Brush ActualHighlightTextColor
        {
            get
            {
                return (Brush)this.GetValue(ActualHighlightTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualHighlightTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Same pattern as ActualHighlightTextColor: the default comes from
        /// ThemeResolver.ResolveBrush over _initialTheme and the hover-highlight defaults, and
        /// later values come from Implementation.ActualHoverHighlightTextColor.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverHighlightTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(
                "ActualHoverHighlightTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation
                .Label._initialTheme, Infragistics.Controls.Inputs.Implementation.Label.DefaultMaterialLightHoverHighlightTextColor, Infragistics.Controls.Inputs.Implementation
                .Label.DefaultDenaliLightHoverHighlightTextColor));

        /// <summary>
        /// Identifies the ActualHoverHighlightTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualHoverHighlightTextColorProperty = ActualHoverHighlightTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns the actual <see cref="HoverHighlightTextColor"/> value being displayed for this control. 
        /// </summary>
        public Brush ActualHoverHighlightTextColor
        {
            get
            {
                return (Brush)this.GetValue(ActualHoverHighlightTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualHoverHighlightTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Default resolved once from _initialTheme and the hover text defaults. HoverTextColor
        /// itself defaults to null, so this read-only value is the one that shows what hover text
        /// brush the implementation reports.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(
                "ActualHoverTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation
                .Label._initialTheme, Infragistics.Controls.Inputs.Implementation.Label.DefaultMaterialLightHoverTextColor, Infragistics.Controls.Inputs.Implementation
                .Label.DefaultDenaliLightHoverTextColor));

        /// <summary>
        /// Identifies the ActualHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualHoverTextColorProperty = ActualHoverTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns the actual <see cref="HoverTextColor"/> value being displayed for this control. 
        /// </summary>
        public Brush ActualHoverTextColor
        {
            get
            {
                return (Brush)this.GetValue(ActualHoverTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualHoverTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Default resolved once from _initialTheme and the text color defaults; later values come
        /// from Implementation.ActualTextColor whenever it reports ActualTextColor or a full
        /// refresh.
        /// </summary>
        private static readonly DependencyPropertyKey ActualTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(
                "ActualTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation
                .Label._initialTheme, Infragistics.Controls.Inputs.Implementation.Label.DefaultMaterialLightTextColor, Infragistics.Controls.Inputs.Implementation
                .Label.DefaultDenaliLightTextColor));

        /// <summary>
        /// Identifies the ActualTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualTextColorProperty = ActualTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns the actual <see cref="TextColor"/> value being displayed for this control. 
        /// </summary>
        public Brush ActualTextColor
        {
            get
            {
                return (Brush)this.GetValue(ActualTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Identifies the BaseTheme dependency property.
        /// </summary>
        public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register(
                "BaseTheme",
                typeof(BaseControlTheme),
                typeof(XamLabel),
                BaseControlTheme.Default,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme"));
        /// <summary>
        /// Defines the theme for the control's visuals.
        /// </summary>
        public BaseControlTheme BaseTheme
        {
            get
            {
                return (BaseControlTheme)this.GetValue(BaseThemeProperty);
            }
            // Setting this runs the registered change callback, which calls SetInnerProperty with
            // a lambda that assigns Implementation.BaseTheme under the name "BaseTheme".
            set
            {
                this.SetValue(BaseThemeProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the Density dependency property.
        /// </summary>
        public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register(
                "Density",
                typeof(ControlDisplayDensity),
                typeof(XamLabel),
                ControlDisplayDensity.Default,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.Density = (ControlDisplayDensity)v, "Density"));
        /// <summary>
        /// Returns or sets the <see cref="ControlDisplayDensity"/> applied to the control content.
        /// </summary>
        public ControlDisplayDensity Density
        {
            get
            {
                return (ControlDisplayDensity)this.GetValue(DensityProperty);
            }
            // The change callback assigns Implementation.Density. The value the implementation
            // reports back as its resolved density arrives separately, through ActualDensity.
            set
            {
                this.SetValue(DensityProperty, value);
            }
        }

        /// <summary>
        /// Identifies the FontFamily dependency property.
        /// </summary>
        public static readonly DependencyProperty FontFamilyProperty = DependencyPropertyUtilities.Register(
                "FontFamily",
                typeof(FontFamily),
                typeof(XamLabel),
                new FontFamily("Verdana"),
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontFamily(c.Implementation.TextStyle, (FontFamily)v, 13.0, FontWeights.Normal, FontStyles.Normal), "TextStyle"));
        /// <summary>
        /// Returns or sets the family of the font for this control.
        /// </summary>
        public FontFamily FontFamily
        {
            get
            {
                return (FontFamily)this.GetValue(FontFamilyProperty);
            }
            // Implementation has no separate font family member, so the change callback builds a
            // new TextStyle with FontUtil.SetFontFamily from the current Implementation.TextStyle
            // and the new family, also passing 13.0, FontWeights.Normal and FontStyles.Normal. It
            // then assigns the result under the name "TextStyle". For example, setting "Arial"
            // replaces Implementation.TextStyle as a whole; if the implementation then reports
            // "TextStyle", all four font properties are read back from it.
            set
            {
                this.SetValue(FontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Identifies the FontSize dependency property.
        /// </summary>
        public static readonly DependencyProperty FontSizeProperty = DependencyPropertyUtilities.Register(
                "FontSize",
                typeof(double),
                typeof(XamLabel),
                13.0,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontSize(c.Implementation.TextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "TextStyle"));
        /// <summary>
        /// Returns or sets the size of the font for this control.
        /// </summary>
        public double FontSize
        {
            get
            {
                return (double)this.GetValue(FontSizeProperty);
            }
            // Like FontFamily, this rebuilds Implementation.TextStyle through FontUtil.SetFontSize
            // and passes "Verdana", normal weight and normal style alongside the new size. The
            // name given to SetInnerProperty is "TextStyle", not "FontSize".
            set
            {
                this.SetValue(FontSizeProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the FontStyle dependency property.
        /// </summary>
        public static readonly DependencyProperty FontStyleProperty = DependencyPropertyUtilities.Register(
                "FontStyle",
                typeof(FontStyle),
                typeof(XamLabel),
                FontStyles.Normal,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontStyle(c.Implementation.TextStyle, (FontStyle)v, "Verdana", 13.0, FontWeights.Normal), "TextStyle"));
        /// <summary>
        /// Returns or sets the style of the font for this control.
        /// </summary>
        public FontStyle FontStyle
        {
            get
            {
                return (FontStyle)this.GetValue(FontStyleProperty);
            }
            // Rebuilds Implementation.TextStyle through FontUtil.SetFontStyle, passing "Verdana",
            // 13.0 and normal weight as the other arguments.
            set
            {
                this.SetValue(FontStyleProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the FontWeight dependency property.
        /// </summary>
        public static readonly DependencyProperty FontWeightProperty = DependencyPropertyUtilities.Register(
                "FontWeight",
                typeof(FontWeight),
                typeof(XamLabel),
                FontWeights.Normal,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontWeight(c.Implementation.TextStyle, (FontWeight)v, "Verdana", 13.0, FontStyles.Normal), "TextStyle"));
        /// <summary>
        /// Returns or sets the weight of the font for this control.
        /// </summary>
        public FontWeight FontWeight
        {
            get
            {
                return (FontWeight)this.GetValue(FontWeightProperty);
            }
            // Rebuilds Implementation.TextStyle through FontUtil.SetFontWeight, passing "Verdana",
            // 13.0 and normal style as the other arguments.
            set
            {
                this.SetValue(FontWeightProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the HighlightTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty HighlightTextColorProperty = DependencyPropertyUtilities.Register(
                "HighlightTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                Infragistics.Controls.Inputs.Implementation.Label.DefaultHighlightTextColor,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.HighlightTextColor = (System.Windows.Media.Brush)v, "HighlightTextColor"));
        /// <summary>
        /// Returns or sets the brush used to render highlighted text.
        /// </summary>
        public Brush HighlightTextColor
        {
            get
            {
                return (Brush)this.GetValue(HighlightTextColorProperty);
            }
            // The change callback assigns Implementation.HighlightTextColor. The registered
            // default is the implementation's DefaultHighlightTextColor, and the themed value in
            // use is read back separately through ActualHighlightTextColor.
            set
            {
                this.SetValue(HighlightTextColorProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the HoverHighlightTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty HoverHighlightTextColorProperty = DependencyPropertyUtilities.Register(
                "HoverHighlightTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                Infragistics.Controls.Inputs.Implementation.Label.DefaultHoverHighlightTextColor,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.HoverHighlightTextColor = (System.Windows.Media.Brush)v, "HoverHighlightTextColor"));
        /// <summary>
        /// Returns or sets the brush used to render highlighted text while the pointer is over the control.
        /// </summary>
        public Brush HoverHighlightTextColor
        {
            get
            {
                return (Brush)this.GetValue(HoverHighlightTextColorProperty);
            }
            // The change callback assigns Implementation.HoverHighlightTextColor; the default
            // comes from the implementation's DefaultHoverHighlightTextColor.
            set
            {
                this.SetValue(HoverHighlightTextColorProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the HoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty HoverTextColorProperty = DependencyPropertyUtilities.Register(
                "HoverTextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                null,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.HoverTextColor = (System.Windows.Media.Brush)v, "HoverTextColor"));
        /// <summary>
        /// Returns or sets the brush used to render the text within this control while the pointer is over it.
        /// </summary>
        public Brush HoverTextColor
        {
            get
            {
                return (Brush)this.GetValue(HoverTextColorProperty);
            }
            // Unlike the other brushes this defaults to null. The change callback passes null
            // through to Implementation.HoverTextColor unchanged.
            set
            {
                this.SetValue(HoverTextColorProperty, value);
            }
        }
 
        /// <summary>
        /// Returns the implementation object of this instance.
        /// </summary>
        internal Implementation.Label Implementation
        {
            // Casts the base class's stored implementation. The constructors shown here only ever
            // pass an Implementation.Label, and an explicit cast of any other type would throw
            // InvalidCastException.
            get { return (Implementation.Label)this._implementation; }
        }
 
        /// <summary>
        /// Identifies the IsDisabled dependency property.
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register(
                "IsDisabled",
                typeof(bool),
                typeof(XamLabel),
                false,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled"));
        /// <summary>
        /// Returns or sets a value indicating whether this <see cref="XamLabel"/> is disabled.
        /// </summary>
        public bool IsDisabled
        {
            get
            {
                return (bool)this.GetValue(IsDisabledProperty);
            }
            // The change callback assigns Implementation.IsDisabled. This flag is separate from
            // the framework's IsEnabled and is not tied to it here.
            set
            {
                this.SetValue(IsDisabledProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the IsHover dependency property.
        /// </summary>
        public static readonly DependencyProperty IsHoverProperty = DependencyPropertyUtilities.Register(
                "IsHover",
                typeof(bool),
                typeof(XamLabel),
                false,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.IsHover = (bool)v, "IsHover"));
        /// <summary>
        /// Returns or sets a value indicating whether the control is displayed in its hover state.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The IsHover property is a read-write property.
        /// </p>
        /// </remarks>
        public bool IsHover
        {
            get
            {
                return (bool)this.GetValue(IsHoverProperty);
            }
            // Callers can write this, and the change callback passes the value on to
            // Implementation.IsHover. The implementation can also change it, in which case
            // OnImplementation_PropertyChanged writes the new value back with SetCurrentValue.
            set
            {
                this.SetValue(IsHoverProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the Text dependency property.
        /// </summary>
        public static readonly DependencyProperty TextProperty = DependencyPropertyUtilities.Register(
                "Text",
                typeof(string),
                typeof(XamLabel),
                null,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.Text = (string)v, "Text"));
        /// <summary>
        /// Returns or sets the text displayed by the <see cref="XamLabel"/>.
        /// </summary>
        public string Text
        {
            get
            {
                return (string)this.GetValue(TextProperty);
            }
            // Defaults to null. The change callback casts the new value to string and assigns
            // Implementation.Text.
            set
            {
                this.SetValue(TextProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the TextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty TextColorProperty = DependencyPropertyUtilities.Register(
                "TextColor",
                typeof(System.Windows.Media.Brush),
                typeof(XamLabel),
                Infragistics.Controls.Inputs.Implementation.Label.DefaultTextColor,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.TextColor = (System.Windows.Media.Brush)v, "TextColor"));
        /// <summary>
        /// Returns or sets the brush used to render the text within this control.
        /// </summary>
        public Brush TextColor
        {
            get
            {
                return (Brush)this.GetValue(TextColorProperty);
            }
            // The change callback assigns Implementation.TextColor; the default is the
            // implementation's DefaultTextColor.
            set
            {
                this.SetValue(TextColorProperty, value);
            }
        }
 
        /// <summary>
        /// Identifies the Value dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyPropertyUtilities.Register(
                "Value",
                typeof(bool),
                typeof(XamLabel),
                false,
                (d, e) => SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => c.Implementation.Value = (bool)v, "Value"));
        /// <summary>
        /// Returns or sets the value of the label.
        /// </summary>
        public bool Value
        {
            get
            {
                return (bool)this.GetValue(ValueProperty);
            }
            // A bool, default false, passed straight to Implementation.Value by the change
            // callback.
            set
            {
                this.SetValue(ValueProperty, value);
            }
        }

        /// <summary>
        /// Exports the visual model of the control as a serialized string.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            // Delegates wholly to the implementation; the string reflects whatever state
            // Implementation holds at the time of the call.
            return this.Implementation.ExportSerializedVisualModel();
        }
 
        /// <summary>
        /// Exports the visual model of the control.
        /// </summary>
        public LabelVisualModelExport ExportVisualModel()
        {
            // Returns the implementation's LabelVisualModelExport object as is, without any
            // conversion here.
            return this.Implementation.ExportVisualModel();
        }

        /// <summary>
        /// Notifies the control that it has been attached to the UI.
        /// </summary>
        public void OnAttachedToUI()
        {
            // Forwards directly to Implementation. Nothing in this class calls it, so the host
            // decides when to call it, and it is meant to pair with OnDetachedFromUI.
            this.Implementation.OnAttachedToUI();
        }

        private void OnCreateImplementation()
        {
            // Makes the framework look up the XamLabel style, whose template must supply the
            // PART_CONTENT part that OnApplyTemplate casts to ContentControl.
            this.DefaultStyleKey = typeof(XamLabel);

            // Every layout size change of the control is passed on through XamLabel_SizeChanged to
            // the implementation's view.
            this.SizeChanged += new SizeChangedEventHandler(this.XamLabel_SizeChanged);

            // The grid is created here and handed to Implementation immediately. No template has
            // been applied yet, so the grid has no parent until OnApplyTemplate puts it into the
            // content part.
            this._contentGrid = new Grid();
           
            this.Implementation.ProvideContainer(this._contentGrid);
        }
 
        /// <summary>
        /// Notifies the control that it has been detached from the UI.
        /// </summary>
        public void OnDetachedFromUI()
        {
            // Forwards directly to Implementation; it pairs with OnAttachedToUI.
            this.Implementation.OnDetachedFromUI();
        }
       
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name means the implementation did not say which property changed, so
            // every mirrored property is copied back from it.
            if (string.IsNullOrEmpty(propertyName))
            {
                // The Actual values are read-only and can only be written through their keys with
                // SetValue. The settable properties use SetCurrentValue, which in WPF changes the
                // effective value without replacing a local value or binding that the application
                // set.
                this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                this.SetValue(ActualHighlightTextColorPropertyKey, this.Implementation.ActualHighlightTextColor);
                this.SetValue(ActualHoverHighlightTextColorPropertyKey, this.Implementation.ActualHoverHighlightTextColor);
                this.SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(HighlightTextColorProperty, this.Implementation.HighlightTextColor);
                this.SetCurrentValue(HoverHighlightTextColorProperty, this.Implementation.HoverHighlightTextColor);
                this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                this.SetCurrentValue(TextProperty, this.Implementation.Text);
                this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                // The four font properties all come from the single Implementation.TextStyle. The
                // second argument given to each FontUtil getter is the same value the property was
                // registered with as its default.
                this.SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                this.SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
                this.SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                this.SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                this.SetCurrentValue(ValueProperty, this.Implementation.Value);
            }
            else
            {
                // A specific name refreshes only the matching property. A name not listed copies
                // nothing here but still reaches the base handler and the notification switch
                // below.
                switch (propertyName)
                {
                    case "ActualDensity":
                        this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        break;
                    case "ActualHighlightTextColor":
                        this.SetValue(ActualHighlightTextColorPropertyKey, this.Implementation.ActualHighlightTextColor);
                        break;
                    case "ActualHoverHighlightTextColor":
                        this.SetValue(ActualHoverHighlightTextColorPropertyKey, this.Implementation.ActualHoverHighlightTextColor);
                        break;
                    case "ActualHoverTextColor":
                        this.SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                        break;
                    case "ActualTextColor":
                        this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                        break;
                    case "BaseTheme":
                        this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "Density":
                        this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                        break;
                    case "HighlightTextColor":
                        this.SetCurrentValue(HighlightTextColorProperty, this.Implementation.HighlightTextColor);
                        break;
                    case "HoverHighlightTextColor":
                        this.SetCurrentValue(HoverHighlightTextColorProperty, this.Implementation.HoverHighlightTextColor);
                        break;
                    case "HoverTextColor":
                        this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                        break;
                    case "IsDisabled":
                        this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHover":
                        this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                        break;
                    case "Text":
                        this.SetCurrentValue(TextProperty, this.Implementation.Text);
                        break;
                    case "TextColor":
                        this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                        break;
                    // A TextStyle change may alter any of family, size, weight or style, so all
                    // four are read back again. For example, after the FontSize callback rebuilds
                    // TextStyle, this case also writes FontFamily, FontWeight and FontStyle.
                    case "TextStyle":
                        this.SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                        this.SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
                        this.SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                        this.SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                        break;
                    case "Value":
                        this.SetCurrentValue(ValueProperty, this.Implementation.Value);
                        break;
                }
            }
            
            // The base handler runs after this control's dependency properties already hold the
            // values copied from Implementation.
            base.OnImplementation_PropertyChanged(propertyName);

            // Raises OnPropertyChanged under the names this control exposes. A TextStyle change
            // becomes four notifications, one for each font property, because XamLabel has no
            // TextStyle property. The listed names are raised unchanged. A null, empty or unlisted
            // name matches no case, so the full-refresh path raises nothing here.
            switch (propertyName)
            {
                case "TextStyle":
                    this.OnPropertyChanged("FontFamily");
                    this.OnPropertyChanged("FontSize");
                    this.OnPropertyChanged("FontWeight");
                    this.OnPropertyChanged("FontStyle");
                    break;
                case "ActualDensity":
                case "ActualHighlightTextColor":
                case "ActualHoverHighlightTextColor":
                case "ActualHoverTextColor":
                case "ActualTextColor":
                case "BaseTheme":
                case "Density":
                case "HighlightTextColor":
                case "HoverHighlightTextColor":
                case "HoverTextColor":
                case "IsDisabled":
                case "IsHover":
                case "Text":
                case "TextColor":
                case "Value":
                    this.OnPropertyChanged(propertyName);
                    break;
            }
        }
        
        /// <summary>
        /// Provides the container that hosts the rendered content of the control.
        /// </summary>
        /// <param name="container">The container object.</param>
        public void ProvideContainer(object container)
        {
            // Passes any container object straight to Implementation. OnApplyTemplate still places
            // _contentGrid in the template, whatever container is passed here.
            this.Implementation.ProvideContainer(container);
        }        

        private void XamLabel_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // Passes only the new size; the view reached through Implementation.View is told of
            // every change after the first layout.
            this.Implementation.View.NotifySizeChanged(e.NewSize);
        }

        /// <summary>
        /// Applies the template and places the content grid into its content part.
        /// </summary>
        public override void OnApplyTemplate()
        {
            // The base template logic runs first, so GetTemplateChild below sees the newly applied
            // template.
            base.OnApplyTemplate();

            // When the template is applied again, the grid must be removed from the old content
            // control first, because a WPF element can have only one logical parent, and assigning
            // it to the new part while it is still attached would throw.
            if (RootContent != null && RootContent.Content == _contentGrid)
            {
                RootContent.Content = null;
            }

            // The template must supply PART_CONTENT as a ContentControl. Because the cast is
            // explicit, a part of another type throws InvalidCastException, and a missing part
            // leaves null, which the next line then dereferences.
            RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            RootContent.Content = _contentGrid;
        }
        /// <summary>
        /// The content control currently hosting _contentGrid. It is null until OnApplyTemplate
        /// first runs and is replaced each time the template is applied.
        /// </summary>
        internal ContentControl RootContent
        {
            get;
            set;
        }
    }
}
