/*
 * Exposes a Label implementation as a WPF control: each writable dependency property forwards its
 * value into the implementation through SetInnerProperty, and the read-only Actual* properties are
 * filled only from the implementation's notifications. The four font properties share one
 * TextStyle value on the implementation. Changing any of them rebuilds TextStyle, and a
 * "TextStyle" notification re-reads all four. The implementation draws into a Grid that this
 * control creates at construction and places into the template's PART_CONTENT part once the
 * template is applied. Size changes of the control are relayed to the implementation's view.
 */
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Inputs.Serialization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using Infragistics.Controls.Theming.Implementation;
using Label = Infragistics.Controls.Inputs.Implementation.Label;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Represents the label component of the <see cref="XamInputGroup"/> component.
    /// </summary>
    public class XamLabel
         : XamInputGroupItem
     {
        /// <summary>
        /// Created before any template exists and handed to the implementation as its container.
        /// OnApplyTemplate later puts it into PART_CONTENT, so the implementation can render into
        /// it before the grid is visible.
        /// </summary>
        private Grid _contentGrid;

        #region CONSTRUCTOR

        /// <summary>
        /// Initializes a new instance of the <see cref="XamLabel"/> class.
        /// </summary>
        public XamLabel() : this(new Label())
        {
        }
		
        /// <summary>
        /// The base constructor runs first, so the implementation's notifications are already wired
        /// to this instance when OnCreateImplementation sets up the container and the size handler.
        /// </summary>
        internal XamLabel(Label impl) : base(impl)
        {
            OnCreateImplementation();
        }

        
    #endregion

        /// <summary>
        /// Hides the base Implementation with a typed view. The cast holds because both
        /// constructors pass a Label into the base.
        /// </summary>
        internal new Label Implementation { get { return (Label)this._implementation; } }

        #region DEPENDENCY PROPERTIES

        #region ActualDensity

        /// <summary>
        /// The key is private, so only OnImplementation_PropertyChanged can set this property.
        /// Minimal is the value until the implementation reports an ActualDensity.
        /// </summary>
        private static readonly DependencyPropertyKey ActualDensityPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("ActualDensity",
            typeof(ControlDisplayDensity),
            typeof(XamLabel), (ControlDisplayDensity)ControlDisplayDensity.Minimal, null
            );

        /// <summary>
        /// Identifies the read-only <see cref="ActualDensity"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the actual value of the density of the component.
        /// </summary>
        public ControlDisplayDensity ActualDensity
        {
            get { return (ControlDisplayDensity)this.GetValue(XamLabel.ActualDensityProperty); }
            private set { this.SetValue(XamLabel.ActualDensityPropertyKey, value); }
        }

        #endregion ActualDensity
        
        #region ActualHighlightTextColor

        /// <summary>
        /// The default brush is computed once, when the type is initialised, from
        /// Label._initialTheme and the two default brushes passed in. Later theme changes reach
        /// this property only through the implementation's "ActualHighlightTextColor" notification.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHighlightTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("ActualHighlightTextColor",
            typeof(Brush),
            typeof(XamLabel), ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHighlightTextColor, Label.DefaultDenaliLightHighlightTextColor), null
            );

        /// <summary>
        /// Identifies the read-only <see cref="ActualHighlightTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ActualHighlightTextColorProperty = ActualHighlightTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the actual highlight text color applied to the component.
        /// </summary>
        public Brush ActualHighlightTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.ActualHighlightTextColorProperty); }
            private set { this.SetValue(XamLabel.ActualHighlightTextColorPropertyKey, value); }
        }

        #endregion ActualHighlightTextColor
        
        #region ActualHoverHighlightTextColor

        /// <summary>
        /// Same pattern as ActualHighlightTextColor: the default is resolved once from the initial
        /// theme, and later values come only from the implementation.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverHighlightTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("ActualHoverHighlightTextColor",
            typeof(Brush),
            typeof(XamLabel), ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHoverHighlightTextColor, Label.DefaultDenaliLightHoverHighlightTextColor), null
            );

        /// <summary>
        /// Identifies the read-only <see cref="ActualHoverHighlightTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ActualHoverHighlightTextColorProperty = ActualHoverHighlightTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the actual hover highlight text color applied to the component.
        /// </summary>
        public Brush ActualHoverHighlightTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.ActualHoverHighlightTextColorProperty); }
            private set { this.SetValue(XamLabel.ActualHoverHighlightTextColorPropertyKey, value); }
        }

        #endregion ActualHoverHighlightTextColor
        
        #region ActualHoverTextColor

        /// <summary>
        /// Read-only mirror of the implementation's ActualHoverTextColor, defaulting to a brush
        /// resolved from the initial theme when the type loads.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("ActualHoverTextColor",
            typeof(Brush),
            typeof(XamLabel), ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHoverTextColor, Label.DefaultDenaliLightHoverTextColor), null
            );

        /// <summary>
        /// Identifies the read-only <see cref="ActualHoverTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ActualHoverTextColorProperty = ActualHoverTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the actual hover text color applied to the component.
        /// </summary>
        public Brush ActualHoverTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.ActualHoverTextColorProperty); }
            private set { this.SetValue(XamLabel.ActualHoverTextColorPropertyKey, value); }
        }

        #endregion ActualHoverTextColor
        
        #region ActualTextColor

        /// <summary>
        /// Read-only mirror of the implementation's ActualTextColor. It is refreshed only by the
        /// "ActualTextColor" notification or by a full refresh with an empty name.
        /// </summary>
        private static readonly DependencyPropertyKey ActualTextColorPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly("ActualTextColor",
            typeof(Brush),
            typeof(XamLabel), ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightTextColor, Label.DefaultDenaliLightTextColor), null
            );

        /// <summary>
        /// Identifies the read-only <see cref="ActualTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ActualTextColorProperty = ActualTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the actual text color applied to the component.
        /// </summary>
        public Brush ActualTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.ActualTextColorProperty); }
            private set { this.SetValue(XamLabel.ActualTextColorPropertyKey, value); }
        }

        #endregion ActualTextColor
        
        #region BaseTheme

        /// <summary>
        /// Identifies the <see cref="BaseTheme"/> dependency property
        /// </summary>
        public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register("BaseTheme",
            typeof(BaseControlTheme),
            typeof(XamLabel),
            BaseControlTheme.Default, (d, e) =>
            {
                // Writes the theme into the implementation with "BaseTheme" suppressed. The
                // resulting Actual* colour notifications use other names, so they still flow back
                // and update the read-only brushes.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.BaseTheme = (BaseControlTheme)v; }, "BaseTheme");
                }
            );

        /// <summary>
        /// Gets or sets which version to use of the selected theme for the component.
        /// </summary>
        public BaseControlTheme BaseTheme
        {
            get { return (BaseControlTheme)this.GetValue(XamLabel.BaseThemeProperty); }
            set { this.SetValue(XamLabel.BaseThemeProperty, value); }
        }

        #endregion BaseTheme

        #region Density

        /// <summary>
        /// Identifies the <see cref="Density"/> dependency property
        /// </summary>
        public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register("Density",
            typeof(ControlDisplayDensity),
            typeof(XamLabel),
            ControlDisplayDensity.Auto, (d, e) =>
            {
                 // Forwards Density. The derived ActualDensity is reported separately by the
                 // implementation and copied into the read-only property.
                 SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.Density = (ControlDisplayDensity)v; }, "Density");
             }
            );

        /// <summary>
        /// Gets or sets the <see cref="ControlDisplayDensity"/> for the component.
        /// </summary>
        public ControlDisplayDensity Density
        {
            get { return (ControlDisplayDensity)this.GetValue(XamLabel.DensityProperty); }
            set { this.SetValue(XamLabel.DensityProperty, value); }
        }

        #endregion Density

        #region FontFamily
        
        /// <summary>
        /// Identifies the <see cref="FontFamily"/> dependency property
        /// </summary>
        public static readonly DependencyProperty FontFamilyProperty = DependencyPropertyUtilities.Register("FontFamily",
            typeof(FontFamily),
            typeof(XamLabel),
            new FontFamily("Verdana"), (d, e) =>
            {
                // The family is merged into the implementation's existing TextStyle, with 13,
                // Normal weight and Normal style supplied as fallbacks for the other parts. The
                // suppressed name is "TextStyle", not "FontFamily", because that is the name the
                // implementation reports.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = FontUtil.SetFontFamily(c.Implementation.TextStyle, (FontFamily)v, 13, FontWeights.Normal, FontStyles.Normal); }, "TextStyle");
                }
            );

        /// <summary>
        /// Gets or sets the font family to apply to the text displayed in the component.
        /// </summary>
        public FontFamily FontFamily
        {
            get { return (FontFamily)this.GetValue(XamLabel.FontFamilyProperty); }
            set { this.SetValue(XamLabel.FontFamilyProperty, value); }
        }

        #endregion FontFamily

        #region FontSize
        
        /// <summary>
        /// The default is written as 13d so that it matches the double property type.
        /// </summary>
        public static readonly DependencyProperty FontSizeProperty = DependencyPropertyUtilities.Register("FontSize",
            typeof(double),
            typeof(XamLabel), 13d, (d, e) =>
            {
                // Rebuilds TextStyle with the new size, using "Verdana" and Normal weight and
                // style as fallbacks. It is suppressed under "TextStyle" like the other font
                // properties.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = FontUtil.SetFontSize(c.Implementation.TextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal); }, "TextStyle");
                }
            );

        public double FontSize
        {
            get { return (double)this.GetValue(XamLabel.FontSizeProperty); }
            set { this.SetValue(XamLabel.FontSizeProperty, value); }
        }

        #endregion FontSize

        #region FontStyle
        
        public static readonly DependencyProperty FontStyleProperty = DependencyPropertyUtilities.Register("FontStyle",
            typeof(FontStyle),
            typeof(XamLabel), FontStyles.Normal, (d, e) =>
            {
                // Rebuilds TextStyle with the new style, using "Verdana", 13 and Normal weight as
                // fallbacks.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = FontUtil.SetFontStyle(c.Implementation.TextStyle, (FontStyle)v, "Verdana", 13, FontWeights.Normal); }, "TextStyle");
                }
            );
		
        public FontStyle FontStyle
        {
            get { return (FontStyle)this.GetValue(XamLabel.FontStyleProperty); }
            set { this.SetValue(XamLabel.FontStyleProperty, value); }
        }

        #endregion FontStyle

        #region FontWeight
        
        public static readonly DependencyProperty FontWeightProperty = DependencyPropertyUtilities.Register("FontWeight",
            typeof(FontWeight),
            typeof(XamLabel), FontWeights.Normal, (d, e) =>
            {
                // Rebuilds TextStyle with the new weight, using "Verdana", 13 and Normal style as
                // fallbacks.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = FontUtil.SetFontWeight(c.Implementation.TextStyle, (FontWeight)v, "Verdana", 13, FontStyles.Normal); }, "TextStyle");
                }
            );

        public FontWeight FontWeight
        {
            get { return (FontWeight)this.GetValue(XamLabel.FontWeightProperty); }
            set { this.SetValue(XamLabel.FontWeightProperty, value); }
        }

        #endregion FontWeight

    #region HighlightTextColor

        /// <summary>
        /// Identifies the <see cref="HighlightTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty HighlightTextColorProperty = DependencyPropertyUtilities.Register("HighlightTextColor",
            typeof(Brush),
            typeof(XamLabel),
            Label.DefaultHighlightTextColor, (d, e) =>
            {
                // Forwards the brush used while Value is true. The theme-resolved result comes
                // back through ActualHighlightTextColor.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.HighlightTextColor = (Brush)v; }, "HighlightTextColor");
                }
            );

        /// <summary>
        /// Gets or sets the brush used for the component's text when the Value is true.
        /// </summary>
        public Brush HighlightTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.HighlightTextColorProperty); }
            set { this.SetValue(XamLabel.HighlightTextColorProperty, value); }
        }

        #endregion HighlightTextColor

        #region HoverHighlightTextColor

        /// <summary>
        /// Identifies the <see cref="HoverHighlightTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty HoverHighlightTextColorProperty = DependencyPropertyUtilities.Register("HoverHighlightTextColor",
            typeof(Brush),
            typeof(XamLabel),
            Label.DefaultHoverHighlightTextColor, (d, e) =>
            {
                // Forwards the hover brush used while Value is true; its resolved counterpart is
                // ActualHoverHighlightTextColor.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.HoverHighlightTextColor = (Brush)v; }, "HoverHighlightTextColor");
                }
            );

        /// <summary>
        /// Gets or sets the brush applied to the component's text color when it's being hovered with Value true.
        /// </summary>
        public Brush HoverHighlightTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.HoverHighlightTextColorProperty); }
            set { this.SetValue(XamLabel.HoverHighlightTextColorProperty, value); }
        }

        #endregion HoverHighlightTextColor

        #region HoverTextColor

        /// <summary>
        /// Identifies the <see cref="HoverTextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty HoverTextColorProperty = DependencyPropertyUtilities.Register("HoverTextColor",
            typeof(Brush),
            typeof(XamLabel),
            null, (d, e) =>
            {
                // The default is null, unlike the other colour properties, which start from Label
                // defaults.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.HoverTextColor = (Brush)v; }, "HoverTextColor");
                }
            );

        /// <summary>
        /// Gets or sets the brush applied to the component's text when it's in a hover state.
        /// </summary>
        public Brush HoverTextColor
        {
            get { return (Brush)this.GetValue(XamLabel.HoverTextColorProperty); }
            set { this.SetValue(XamLabel.HoverTextColorProperty, value); }
        }

        #endregion HoverTextColor

        #region IsDisabled
        
        /// <summary>
        /// Identifies the <see cref="IsDisabled"/> dependency property
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register("IsDisabled",
            typeof(bool),
            typeof(XamLabel),
            false, (d, e) =>
            {
                  // Forwards the disabled flag to the implementation with "IsDisabled" suppressed.
                  SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.IsDisabled = (bool)v; }, "IsDisabled");
             }
            );

        /// <summary>
        /// Gets or sets an indication whether the label is disabled.
        /// </summary>
        public bool IsDisabled
        {
            get { return (bool)this.GetValue(XamLabel.IsDisabledProperty); }
            set { this.SetValue(XamLabel.IsDisabledProperty, value); }
        }

        #endregion IsDisabled

        #region IsHover
 
        /// <summary>
        /// Identifies the <see cref="IsHover"/> dependency property
        /// </summary>
        public static readonly DependencyProperty IsHoverProperty = DependencyPropertyUtilities.Register("IsHover",
            typeof(bool),
            typeof(XamLabel),
            false, (d, e) =>
            {
                  // IsHover is an ordinary writable property: it is set from outside or from
                  // implementation notifications, not from mouse events in this class.
                  SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.IsHover = (bool)v; }, "IsHover");
             }
            );

        /// <summary>
        /// Gets or sets an indication whether the pointer is over the label.
        /// </summary>
        public bool IsHover
        {
            get { return (bool)this.GetValue(XamLabel.IsHoverProperty); }
            set { this.SetValue(XamLabel.IsHoverProperty, value); }
        }

        #endregion IsHover

        #region Text
    
        /// <summary>
        /// Identifies the <see cref="Text"/> dependency property
        /// </summary>
        public static readonly DependencyProperty TextProperty = DependencyPropertyUtilities.Register("Text",
            typeof(string),
            typeof(XamLabel),
            null, (d, e) =>
            {
                // A null Text is passed through to the implementation unchanged.
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.Text = (string)v; }, "Text");
                }
            );

        /// <summary>
        /// Gets or sets the text value displayed by the component.
        /// </summary>
        public string Text
        {
            get { return (string)this.GetValue(XamLabel.TextProperty); }
            set { this.SetValue(XamLabel.TextProperty, value); }
        }

        #endregion Text

        #region TextColor

        /// <summary>
        /// Identifies the <see cref="TextColor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty TextColorProperty = DependencyPropertyUtilities.Register("TextColor",
            typeof(Brush),
            typeof(XamLabel),
            Label.DefaultTextColor, (d, e) =>
            {
                SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.TextColor = (Brush)v; }, "TextColor");
                }
            );

        /// <summary>
        /// Gets or sets the brush used for the component's text when the Value is false.
        /// </summary>
        public Brush TextColor
        {
            get { return (Brush)this.GetValue(XamLabel.TextColorProperty); }
            set { this.SetValue(XamLabel.TextColorProperty, value); }
        }

        #endregion TextColor

		#region Value

        /// <summary>
        /// Identifies the <see cref="Value"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyPropertyUtilities.Register("Value",
            typeof(bool),
            typeof(XamLabel),
            false, (d, e) =>
            {
                  // Value selects between the highlight and the normal colour brushes according to
                  // the property descriptions.
                  SetInnerProperty((XamLabel)d, e.NewValue, (c, v) => { c.Implementation.Value = (bool)v; }, "Value");
             }
            );

        /// <summary>
        /// Gets or sets a boolean field indicating whether the text is highlighted.
        /// </summary>
        public bool Value
        {
            get { return (bool)this.GetValue(XamLabel.ValueProperty); }
            set { this.SetValue(XamLabel.ValueProperty, value); }
        }

        #endregion Value
	
        #endregion DEPENDENCY PROPERTIES

        #region METHODS

        /// <summary>
        /// Provides serialized visual model based on the current state of the visual control.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            // Delegates to the implementation, which builds the model from its own state, not from
            // the dependency property values.
            return Implementation.ExportSerializedVisualModel();
        }

        /// <summary>
        /// Provides visual model based on the current state of the visual control.
        /// </summary>
        public LabelVisualModelExport ExportVisualModel()
        {
            return Implementation.ExportVisualModel();
        }

        /// <summary>
        /// Forwards to the implementation. It is public so the host can call it when the control
        /// enters the UI, paired with OnDetachedFromUI.
        /// </summary>
        public void OnAttachedToUI()
        {
            this.Implementation.OnAttachedToUI();

        }

        private void OnCreateImplementation()
        {
            // The style of the label is platform specific,
            // so we want to initialize it from there.
            this.DefaultStyleKey = typeof(XamLabel);

            // Size changes are relayed through XamLabel_SizeChanged to the implementation's view.
            this.SizeChanged += XamLabel_SizeChanged;


            _contentGrid = new Grid();
            // The implementation receives the grid at construction. ProvideContainer can later
            // replace it, but OnApplyTemplate still places _contentGrid in the template.
            Implementation.ProvideContainer(this._contentGrid);
        }

        /// <summary>
        /// Counterpart of OnAttachedToUI; it only forwards to the implementation.
        /// </summary>
        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }

        /// <summary>
        /// Copies implementation values into the dependency properties. SetCurrentValue changes the
        /// effective value without replacing bindings or local values. If the value really differs,
        /// WPF runs the property's changed callback, which writes the same value back to the
        /// implementation while that property's name is suppressed. A name this switch does not
        /// list is ignored here.
        /// </summary>
        internal override void OnImplementation_PropertyChanged(string propertyName)
        {
            #region Generated Property Implementations

            if (string.IsNullOrEmpty(propertyName))
            {
                // Read-only properties can only be written through their private keys with
                // SetValue; SetCurrentValue would need a writable property.
                this.SetValue(XamLabel.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                this.SetValue(XamLabel.ActualHighlightTextColorPropertyKey, this.Implementation.ActualHighlightTextColor);
                this.SetValue(XamLabel.ActualHoverHighlightTextColorPropertyKey, this.Implementation.ActualHoverHighlightTextColor);
                this.SetValue(XamLabel.ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                this.SetValue(XamLabel.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                this.SetCurrentValue(XamLabel.BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(XamLabel.DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(XamLabel.HighlightTextColorProperty, this.Implementation.HighlightTextColor);
                this.SetCurrentValue(XamLabel.HoverHighlightTextColorProperty, this.Implementation.HoverHighlightTextColor);
                this.SetCurrentValue(XamLabel.HoverTextColorProperty, this.Implementation.HoverTextColor);
                this.SetCurrentValue(XamLabel.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamLabel.IsHoverProperty, this.Implementation.IsHover);
                this.SetCurrentValue(XamLabel.TextProperty, this.Implementation.Text);
                this.SetCurrentValue(XamLabel.TextColorProperty, this.Implementation.TextColor);
                // The font properties are split out of TextStyle, with "Verdana", 13 and Normal
                // weight and style used when TextStyle leaves a part unset.
                this.SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(Implementation.TextStyle, "Verdana"));
                this.SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(Implementation.TextStyle, 13));
                this.SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(Implementation.TextStyle, FontWeights.Normal));
                this.SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(Implementation.TextStyle, FontStyles.Normal));
                this.SetCurrentValue(XamLabel.ValueProperty, this.Implementation.Value);
            }
            else
            {
                switch (propertyName)
                {
                    case "ActualDensity":
                        this.SetValue(XamLabel.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        break;
                    case "ActualHighlightTextColor":
                        this.SetValue(XamLabel.ActualHighlightTextColorPropertyKey, this.Implementation.ActualHighlightTextColor);
                        break;
                    case "ActualHoverHighlightTextColor":
                        this.SetValue(XamLabel.ActualHoverHighlightTextColorPropertyKey, this.Implementation.ActualHoverHighlightTextColor);
                        break;
                    case "ActualHoverTextColor":
                        this.SetValue(XamLabel.ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                        break;
                    case "ActualTextColor":
                        this.SetValue(XamLabel.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                        break;
                    case "BaseTheme":
                        this.SetCurrentValue(XamLabel.BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "Density":
                        this.SetCurrentValue(XamLabel.DensityProperty, this.Implementation.Density);
                        break;
                    case "HighlightTextColor":
                        this.SetCurrentValue(XamLabel.HighlightTextColorProperty, this.Implementation.HighlightTextColor);
                        break;
                    case "HoverHighlightTextColor":
                        this.SetCurrentValue(XamLabel.HoverHighlightTextColorProperty, this.Implementation.HoverHighlightTextColor);
                        break;
                    case "HoverTextColor":
                        this.SetCurrentValue(XamLabel.HoverTextColorProperty, this.Implementation.HoverTextColor);
                        break;
                    case "IsDisabled":
                        this.SetCurrentValue(XamLabel.IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHover":
                        this.SetCurrentValue(XamLabel.IsHoverProperty, this.Implementation.IsHover);
                        break;
                    case "Text":
                        this.SetCurrentValue(XamLabel.TextProperty, this.Implementation.Text);
                        break;
                    case "TextColor":
                        this.SetCurrentValue(XamLabel.TextColorProperty, this.Implementation.TextColor);
                        break;
					// All four font properties are re-read because a single TextStyle value
					// carries all of them. For example, a size change made inside the
					// implementation still arrives only as "TextStyle".
					case "TextStyle":
						SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(Implementation.TextStyle, "Verdana"));
						SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(Implementation.TextStyle, 13));
						SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(Implementation.TextStyle, FontWeights.Normal));
						SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(Implementation.TextStyle, FontStyles.Normal));
						break;
                    case "Value":
                        this.SetCurrentValue(XamLabel.ValueProperty, this.Implementation.Value);
                        break;
                }
             }

            #endregion Generated Property Implementations

            // The base refreshes Name, and for an empty name also raises PropertyChanged with "".
            base.OnImplementation_PropertyChanged(propertyName);

            #region notify property changed for public property since its being set by PropertyChanged event (Need to do this in cases when property value changing is done by framework)
            // Raises this wrapper's PropertyChanged using the public property names. TextStyle is
            // not a public property here, so it is reported as the four font property names. An
            // empty name falls through to no case because the base already raised "".
            switch (propertyName)
            {
                case "TextStyle":
                    OnPropertyChanged("FontFamily");
                    OnPropertyChanged("FontSize");
                    OnPropertyChanged("FontWeight");
                    OnPropertyChanged("FontStyle");
                    break;
                case "BaseTheme":
                case "TextColor":
                case "ActualDensity":
                case "ActualHighlightTextColor":
                case "ActualHoverHighlightTextColor":
                case "ActualHoverTextColor":
                case "ActualTextColor":
                case "Density":
                case "IsHover":
                case "HighlightTextColor":
                case "HoverHighlightTextColor":
                case "HoverTextColor":
                case "IsDisabled":
                case "Text":
                case "Value":
                    OnPropertyChanged(propertyName);
                    break;
            }
            #endregion notify property changed for public property since its being set by PropertyChanged event (Need to do this in cases when property value changing is done by framework)
        }

        /// <summary>
        /// Lets the host replace the implementation's container. It does not change which element
        /// OnApplyTemplate places in PART_CONTENT.
        /// </summary>
        public void ProvideContainer(object container)
        {
            this.Implementation.ProvideContainer(container);
        }



        #region Event Handlers
        private void XamLabel_SizeChanged(object sender,
            SizeChangedEventArgs e)
        {
            // Passes the new render size to the implementation's view so it can lay out its
            // content.
            this.Implementation.View.NotifySizeChanged(e.NewSize);
        }
    #endregion Event Handlers

        /// <summary>
        /// Remembers the template part that currently hosts _contentGrid so it can be emptied when
        /// the template is reapplied.
        /// </summary>
        internal ContentControl RootContent { get; set; }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // Clearing the old part's Content releases the grid so that it can become the content
            // of the new part. A WPF element cannot be the child of two parents at once.
            if (this.RootContent != null)
                this.RootContent.Content = null;
            // A missing PART_CONTENT, or one that is not a ContentControl, gives null, and the
            // grid is then not shown.
            this.RootContent = this.GetTemplateChild("PART_CONTENT") as ContentControl;
            if (this.RootContent != null)
                this.RootContent.Content = this._contentGrid; 
        }



        #endregion METHODS
    }
}
