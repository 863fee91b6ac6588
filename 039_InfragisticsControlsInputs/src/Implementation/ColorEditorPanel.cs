/*
 * Implements a color picker panel with a saturation and lightness map, a hue strip and a
 * transparency strip, each a slider over a generated bitmap, plus rgba and hex text boxes and Ok
 * and Cancel buttons. BuildLayout arranges fifteen native UI elements and stores the sliders and
 * inputs in fields. OnLoaded has the view create the bitmaps and moves the sliders to match Value.
 * Slider moves run through UpdateValue, which builds a color, refreshes the thumbs, swatch, maps
 * and text, and raises ValueChanged. Setting Value goes the other way through
 * PropertyUpdatedOverride and RebuildPicker, and the _duringUpdate flag keeps the slider handlers
 * from echoing back.
 */
using Infragistics.Controls.Theming.Implementation;
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime;
using System.Runtime.CompilerServices;
using Infragistics;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;
using Infragistics.Controls;
namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// Model half of the panel. It holds the bindable properties and the picker state, while the
    /// ColorEditorPanelView created in the constructor is reached through View. The view gets a
    /// Model reference back to this instance, and the slider and button handlers wired in
    /// BuildLayout call into this class, so the two objects refer to each other.
    /// </summary>
    [WpfWidget("XamColorEditorPanel")]
    [Widget("ColorEditorPanel")]
    [WidgetElement()]
    [WidgetDependencyProperty()]
    [XamWrapper()]
    [MainWidget("ColorEditorPanel")]
    [JsonAPIWidget("ColorEditorPanel")]
    internal class ColorEditorPanel : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region members
        /// <summary>
        /// Public wrapper for this implementation. When it is unset, the explicit
        /// IWidgetInternalObject.ExternalObject property falls back to CreateExternalObject.
        /// </summary>
        internal global::Infragistics.Controls.Inputs.XamColorEditorPanel ExternalObject;

        /// <summary>
        /// Serves as the default size in the TextStyle font attribute and also as the swatch's top
        /// margin in BuildLayout.
        /// </summary>
        private const double DEFAULT_FONT_SIZE = 16;
        internal const string DEFAULT_FONT_NAME = "Verdana";
        #region internal backing fields
        private System.Windows.Media.Brush _activeColor;
        #endregion // internal backing fields
        #region backing fields
        
        /// <summary>
        /// Follows the most recent value, whether it was assigned through Value or produced by the
        /// sliders. It starts with all four ARGB components at zero.
        /// </summary>
        internal System.Windows.Media.Brush _setupColor = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
        
        /// <summary>
        /// The brush that Cancel restores. Slider edits change _value through
        /// OnSelectedValueChanged without touching this field. It therefore keeps the last brush
        /// assigned to Value or accepted with Ok.
        /// </summary>
        System.Windows.Media.Brush _oldValue = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
        
        /// <summary>
        /// Backing store for Value. Its ARGB components match the fallback that CurrentColor
        /// returns when no color can be extracted from a brush.
        /// </summary>
        System.Windows.Media.Brush _value = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(0), (byte)(0), (byte)(255));
        
        global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density = global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Cosy;
        
        global::Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme = global::Infragistics.Controls.Theming.Implementation.BaseControlTheme.Dark;
        
        System.Windows.Media.Brush _backgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(255), (byte)(255), (byte)(255));
        
        System.Windows.Media.Brush _selectedColorBorderColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(33), (byte)(150), (byte)(243));
        
        System.Windows.Media.Brush _selectedFocusColorBorderColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(21), (byte)(112), (byte)(184));
        
        System.Windows.Media.Brush _focusColorBorderColor = global::Infragistics.BrushUtil.FromArgb((byte)(76), (byte)(33), (byte)(150), (byte)(243));
        
        System.Windows.Media.Brush _hoverBackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(50), (byte)(186), (byte)(191), (byte)(199));
        
        System.Windows.Media.Brush _textColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(24), (byte)(29), (byte)(31));
        #endregion
        /// <summary>
        /// UI elements stored by BuildLayout; they are null until it runs. RebuildPicker, Focus and
        /// the Fill methods expect them to be set.
        /// </summary>
        private global::Infragistics.NativeUIGrid _mainGrid;
        private global::Infragistics.NativeUISlider _hueSlider;
        private global::Infragistics.NativeUISlider _transparencySlider;
        private global::Infragistics.NativeUIContent _transparencyMapHolder;
        private global::Infragistics.NativeUISlider _imageMapSlider;
        private global::Infragistics.NativeUIGrid _selectedColorSwatch;
        private global::Infragistics.NativeUIInput _rgbaText;
        private global::Infragistics.NativeUIInput _hexText;
        private global::Infragistics.NativeUIContent _imageMapHolder;
        private global::Infragistics.NativeUIContent _hueMapHolder;
        private global::Infragistics.NativeUIGrid _selectedColorSwatchHolder;
        /// <summary>
        /// Set by RebuildPicker while it writes slider positions. Every slider handler calls
        /// UpdateValue, which returns early while the flag is set, so no color is computed from
        /// half-updated sliders.
        /// </summary>
        private bool _duringUpdate;
        /// <summary>
        /// Becomes true in OnLoaded. Until then RebuildPicker only positions the sliders and leaves
        /// the swatch, maps and text alone.
        /// </summary>
        private bool _attached;
        /// <summary>
        /// Creates the public wrapper around this instance, then passes an empty property name to
        /// the wrapper's change hook before returning it.
        /// </summary>
        internal virtual XamColorEditorPanel CreateExternalObject()
        {
            global::Infragistics.Controls.Inputs.XamColorEditorPanel externalObject;
            externalObject = new global::Infragistics.Controls.Inputs.XamColorEditorPanel(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }
        /// <summary>
        /// Returns the stored wrapper if one exists, otherwise one freshly built by
        /// CreateExternalObject.
        /// </summary>
        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                if (ExternalObject != null)
                    return ExternalObject;
                return CreateExternalObject();
            }
        }
        #region Dependency Properties
        /// <summary>
        /// Rendering counterpart, created and initialized in the constructor, with its Model
        /// pointing back at this panel.
        /// </summary>
        internal ColorEditorPanelView View
        {
            get;
            set;
        }
        /// <summary>
        /// Keys raised through PropertyChanged and switched on in PropertyUpdatedOverride. Changing
        /// one of these strings changes both what subscribers receive and which case runs.
        /// </summary>
        internal const string ValuePathPropertyName = "Value";
        internal const string DensityPropertyName = "Density";
        internal const string BaseThemePropertyName = "BaseTheme";
        internal const string BackgroundColorPropertyName = "BackgroundColor";
        internal const string SelectedColorBorderColorPropertyName = "SelectedColorBorderColor";
        internal const string SelectedFocusColorBorderColorPropertyName = "SelectedFocusColorBorderColor";
        internal const string FocusColorBorderColorPropertyName = "FocusColorBorderColor";
        internal const string HoverBackgroundColorPropertyName = "HoverBackgroundColor";
        internal const string TextColorPropertyName = "TextColor";
        internal const string TextStylePropertyName = "TextStyle";
        #endregion // Dependency Properties

        /// <summary>
        /// Triggered when a property changes its value.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        private FontInfo _textStyle;
        #endregion // members

        /// <summary>
        /// Registers the native input factory, then creates the view, links it to this model and
        /// lets it initialize. The slider, input and holder fields are filled only when BuildLayout
        /// runs.
        /// </summary>
        public ColorEditorPanel()
        {
            NativeUIInputsFactory.Register();
            this._activeColor = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
            ColorEditorPanelView view;
            view = new ColorEditorPanelView();
            view.Model = this;
            this.View = view;
            View.OnInit();
        }
        #region Implementation Applied Properties
        #endregion // Implementation Applied Properties
        #region Events
        #region Closed
        /// <summary>
        /// Triggered when the panel is closed.
        /// </summary>
        [WidgetHighFrequencyEventAttribute()]
        internal event ColorEditorPanelClosedEventHandler Closed;
        /// <summary>
        /// Raises Closed with fresh empty arguments. Both the Ok and the Cancel handlers end here
        /// after they update the value.
        /// </summary>
        internal void OnClose()
        {
            var handler = this.Closed;
            if (handler != null)
            {
                ColorEditorPanelClosedEventArgs args;
                args = new ColorEditorPanelClosedEventArgs();
                handler(this, args);
            }
        }
        #endregion
        #region ValueChanged
        /// <summary>
        /// The event triggered when the value is changed.
        /// </summary>
        public event ColorEditorPanelSelectedValueChanged ValueChanged;
        #endregion
        #region ValueChanging
        [WidgetHighFrequencyEventAttribute()]
        public event ColorEditorPanelSelectedValueChanged ValueChanging;
        #endregion
        /// <summary>
        /// Applies a color without going through the Value setter, so no PropertyChanged is raised
        /// and the picker is not rebuilt from a color it just produced. It swaps the field, raises
        /// ValueChanged with the previous and new brushes, then copies the result into _setupColor.
        /// </summary>
        internal void OnSelectedValueChanged(System.Windows.Media.Brush value)
        {
            System.Windows.Media.Brush oldValue;
            oldValue = _value;
            this._value = value;
            var handler = this.ValueChanged;
            if (handler != null)
            {
                ColorEditorPanelSelectedValueChangedEventArgs eventArgs;
                eventArgs = new ColorEditorPanelSelectedValueChangedEventArgs();
                eventArgs.OldValue = oldValue;
                eventArgs.NewValue = value;
                handler(this, eventArgs);
            }
            _setupColor = Value;
        }
        #endregion
        #region Methods
        #region NotifySizeChanged
        /// <summary>
        /// Called from the parent when its size is changed.
        /// </summary>
        /// <param name="size">The new size of the parent.</param>
        [DontObfuscate()]
        [SuppressWidgetMember()]
        public void NotifySizeChanged(System.Windows.Size size)
        {
            // Sizing is left entirely to the view.
            View.NotifySizeChanged(size);
        }
        #endregion
        #region ProvideContainer
        /// <summary>
        /// Providers an implementation object with a reference to its container
        /// </summary>
        /// <param name="container">The container that is providing the reference</param>
        [DontObfuscate()]
        [SuppressWidgetMember()]
        public void ProvideContainer(object container)
        {
            // The container reference is handed straight to the view; the model keeps no copy.
            View.OnContainerProvided(container);
        }
        #endregion
        #endregion // Methods
        private global::Infragistics.SRProvider _sr;
        /// <summary>
        /// Creates the string resource provider on first use and binds it to the ColorEditorPanel
        /// bundle. Later reads reuse the same instance.
        /// </summary>
        private global::Infragistics.SRProvider SRProvider
        {
            get
            {
                if ((_sr == null))
                {
                    _sr = new global::Infragistics.SRProvider();
                    _sr.SetBundleId("ColorEditorPanel");
                }
                return _sr;
            }
        }
        #region Properties
        #region Value
        /// <summary>
        /// Gets and sets the  Value property of the ColorEditorPanel. 
        /// Single selected value of the ColorEditorPanel
        /// </summary>
        [DontObfuscate()]
        [TreatAsDP()]
        [TSTwoWayProperty(true, "ValueChanged", "NewValue", true, false)]
        public System.Windows.Media.Brush Value
        {
            get
            {
                return this._value;
            }
            // Records the previous brush in _oldValue and notifies only when the reference
            // changes. Brush != compares references, so a new brush with the same color still
            // reaches PropertyUpdatedOverride, which then compares colors itself. When
            // notification fires, that override writes _oldValue again, this time with the new
            // brush.
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _value;
                _oldValue = oldValue;
                this._value = value;
                if (oldValue != this._value)
                    OnPropertyChanged(ColorEditorPanel.ValuePathPropertyName, oldValue, this._value);
            }
        }
        #endregion // Value
        #region Density
        /// <summary>
        /// Gets and sets the  Density property of the ColorEditorPanel. 
        /// Gets or sets the display density for the ColorEditorPanel.
        /// </summary>
        [WidgetDefaultString("Cosy")]
        public ControlDisplayDensity Density
        {
            get
            {
                return this._density;
            }
            // Stores the value and notifies only when the enum value differs. The buttons and text
            // inputs read Density once, in BuildLayout.
            set
            {
                global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity oldValue;
                oldValue = _density;
                this._density = value;
                if (oldValue != this._density)
                    OnPropertyChanged(ColorEditorPanel.DensityPropertyName, oldValue, this._density);
            }
        }
        #endregion // Density
        #region BaseTheme
        /// <summary>
        /// Gets and sets the  BaseTheme property of the ColorEditorPanel. 
        /// Gets or sets the base theme for the ColorEditorPanel.
        /// </summary>
        [WidgetDefaultString("DenaliLight")]
        public BaseControlTheme BaseTheme
        {
            get
            {
                return this._baseTheme;
            }
            // BuildLayout copies this theme once into Ok, Cancel and the two text inputs. Later
            // changes are routed through PropertyUpdatedOverride to SetTheme.
            set
            {
                BaseControlTheme oldValue;
                oldValue = _baseTheme;
                this._baseTheme = value;
                if (oldValue != this._baseTheme)
                    OnPropertyChanged(ColorEditorPanel.BaseThemePropertyName, oldValue, this._baseTheme);
            }
        }
        #endregion // BaseTheme
        #region BackgroundColor
        /// <summary>
        /// Gets and sets the  BackgroundColor property of the ColorEditorPanel. 
        /// Sets the background color of the editor.
        /// </summary>
        public System.Windows.Media.Brush BackgroundColor
        {
            get
            {
                return this._backgroundColor;
            }
            // Like the other color properties that follow, a change here is routed through
            // PropertyUpdatedOverride to UpdateButtonColors.
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _backgroundColor;
                this._backgroundColor = value;
                if (oldValue != this._backgroundColor)
                    OnPropertyChanged(ColorEditorPanel.BackgroundColorPropertyName, oldValue, this._backgroundColor);
            }
        }
        #endregion // BackgroundColor
        #region SelectedColorBorderColor
        /// <summary>
        /// Gets and sets the  SelectedColorBorderColor property of the ColorEditorPanel. 
        /// Sets the border color for the selected color.
        /// </summary>
        public System.Windows.Media.Brush SelectedColorBorderColor
        {
            get
            {
                return this._selectedColorBorderColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _selectedColorBorderColor;
                this._selectedColorBorderColor = value;
                if (oldValue != this._selectedColorBorderColor)
                    OnPropertyChanged(ColorEditorPanel.SelectedColorBorderColorPropertyName, oldValue, this._selectedColorBorderColor);
            }
        }
        #endregion // SelectedColorBorderColor
        #region SelectedFocusDateBackgroundColor
        /// <summary>
        /// Gets and sets the  SelectedFocusDateBackgroundColor property of the ColorEditorPanel. 
        /// Sets the border color for the focused selected color.
        /// </summary>
        public System.Windows.Media.Brush SelectedFocusDateBackgroundColor
        {
            get
            {
                return this._selectedFocusColorBorderColor;
            }
            // Writes _selectedFocusColorBorderColor and notifies under
            // SelectedFocusColorBorderColorPropertyName. Subscribers therefore see that name
            // rather than this property's own name.
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _selectedFocusColorBorderColor;
                this._selectedFocusColorBorderColor = value;
                if (oldValue != this._selectedFocusColorBorderColor)
                    OnPropertyChanged(ColorEditorPanel.SelectedFocusColorBorderColorPropertyName, oldValue, this._selectedFocusColorBorderColor);
            }
        }
        #endregion // SelectedFocusDateBackgroundColor
        #region FocusColorBorderColor
        /// <summary>
        /// Gets and sets the  FocusColorBorderColor property of the ColorEditorPanel. 
        /// Sets the border color for a focused color.
        /// </summary>
        public System.Windows.Media.Brush FocusColorBorderColor
        {
            get
            {
                return this._focusColorBorderColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _focusColorBorderColor;
                this._focusColorBorderColor = value;
                if (oldValue != this._focusColorBorderColor)
                    OnPropertyChanged(ColorEditorPanel.FocusColorBorderColorPropertyName, oldValue, this._focusColorBorderColor);
            }
        }
        #endregion // FocusColorBorderColor
        #region HoverBackgroundColor
        /// <summary>
        /// Gets and sets the  HoverBackgroundColor property of the ColorEditorPanel. 
        /// Sets the background color used when the mouse hovers over an item.
        /// </summary>
        public System.Windows.Media.Brush HoverBackgroundColor
        {
            get
            {
                return this._hoverBackgroundColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _hoverBackgroundColor;
                this._hoverBackgroundColor = value;
                if (oldValue != this._hoverBackgroundColor)
                    OnPropertyChanged(ColorEditorPanel.HoverBackgroundColorPropertyName, oldValue, this._hoverBackgroundColor);
            }
        }
        #endregion // HoverBackgroundColor
        #region TextColor
        /// <summary>
        /// Gets and sets the  TextColor property of the ColorEditorPanel. 
        /// Sets the font color of the text.
        /// </summary>
        public System.Windows.Media.Brush TextColor
        {
            get
            {
                return this._textColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue;
                oldValue = _textColor;
                this._textColor = value;
                if (oldValue != this._textColor)
                    OnPropertyChanged(ColorEditorPanel.TextColorPropertyName, oldValue, this._textColor);
            }
        }
        #endregion // TextColor
        #region TextStyle
        /// <summary>
        /// Gets and sets the  TextStyle property of the ColorEditorPanel. 
        /// Sets the font information for the text.
        /// </summary>
        [WidgetFontProperty("", "", DEFAULT_FONT_NAME, DEFAULT_FONT_SIZE)]
        [WpfSuppressWidgetMember()]
        public FontInfo TextStyle
        {
            get
            {
                return this._textStyle;
            }
            // The backing field starts null. A change is routed through PropertyUpdatedOverride to
            // UpdateStyle.
            set
            {
                global::Infragistics.FontInfo oldValue;
                oldValue = _textStyle;
                this._textStyle = value;
                if (oldValue != this._textStyle)
                    OnPropertyChanged(ColorEditorPanel.TextStylePropertyName, oldValue, this._textStyle);
            }
        }
        #endregion // TextStyle
        #endregion // Properties
        #region Overrides
        /// <summary>
        /// Raises PropertyChanged with only the name, then passes the old and new values to
        /// PropertyUpdatedOverride. External subscribers therefore run before the panel's own
        /// reaction, such as rebuilding the picker.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));

            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// The panel's own reaction to property changes, keyed by the name constants. An override
        /// in a subclass that does not call this base method also skips the rebuild and refresh
        /// steps below.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                case ColorEditorPanel.DensityPropertyName:
                    this.SetDensity();
                    break;
                case ColorEditorPanel.BaseThemePropertyName:
                    this.SetTheme();
                    break;
                // Makes the new brush the restore point for Cancel and the latest value. It then
                // stops if BrushUtil.AreEqual says both brushes hold the same color. A null on
                // either side always counts as a change.
                case ColorEditorPanel.ValuePathPropertyName:
                    this._oldValue = this.Value;
                    _setupColor = this.Value;
                    if (oldValue != null && newValue != null && global::Infragistics.BrushUtil.AreEqual((System.Windows.Media.Brush)oldValue, (System.Windows.Media.Brush)newValue))
                        break;
                    // Moves the sliders to the new color. When the panel is attached,
                    // RebuildPicker also runs UpdateValue, which replaces _value with a brush
                    // rebuilt from the slider positions. newBrush is then that rebuilt brush, not
                    // the one that was assigned.
                    this.RebuildPicker();
                    var newBrush = this.Value;
                    // Puts the old brush back so OnSelectedValueChanged reports it as OldValue,
                    // and then stores newBrush again. When the panel is attached, this is the
                    // second ValueChanged for one assignment; the first came from UpdateValue.
                    this._value = (System.Windows.Media.Brush)oldValue;
                    this.OnSelectedValueChanged(newBrush);
                    break;                
                // All six color properties share a single refresh through UpdateButtonColors.
                case ColorEditorPanel.TextColorPropertyName:
                case ColorEditorPanel.BackgroundColorPropertyName:
                case ColorEditorPanel.FocusColorBorderColorPropertyName:
                case ColorEditorPanel.SelectedFocusColorBorderColorPropertyName:
                case ColorEditorPanel.SelectedColorBorderColorPropertyName:
                case ColorEditorPanel.HoverBackgroundColorPropertyName:
                    this.UpdateButtonColors();
                    break;
                case ColorEditorPanel.TextStylePropertyName:
                    this.UpdateStyle();
                    break;
            }
        }

        #endregion // Overrides
        /// <summary>
        /// Cancel assigns the restore point back through the Value setter, so the sliders, text and
        /// ValueChanged follow as for any assignment, unless the reference is unchanged. It then
        /// closes the panel.
        /// </summary>
        private void resetButton_clicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            this.Value = this._oldValue;
            this.OnClose();
        }

        /// <summary>
        /// Ok makes the current value the restore point for any later Cancel, raises ValueChanged,
        /// and closes the panel.
        /// </summary>
        private void okButton_clicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            this._oldValue = this.Value;
            var handler = this.ValueChanged;
            if (handler != null)
            {
                ColorEditorPanelSelectedValueChangedEventArgs eventArgs;
                eventArgs = new ColorEditorPanelSelectedValueChangedEventArgs();
                eventArgs.OldValue = this._oldValue;
                eventArgs.NewValue = this.Value;
                handler(this, eventArgs);
            }
            this.OnClose();
        }

        /// <summary>
        /// Both in-progress and final changes of the map slider arrive here, because BuildLayout
        /// wires both events to this handler.
        /// </summary>
        private void _imageMapSliderValueChanging(object sender, NativeUISliderValueChangedEventArgs args)
        {
            this.UpdateValue();
        }

        private void _transparencySliderValueChanging(object sender, NativeUISliderValueChangedEventArgs args)
        {
            this.UpdateValue();
        }
        #region Update Value
        /// <summary>
        /// Reads all three sliders and turns them into one color. Hue comes in degrees from the hue
        /// slider, saturation from the map's X, lightness from one minus the map's Y, and alpha
        /// from one minus the transparency slider, so a transparency value of 0 is opaque. The
        /// result goes to the thumbs, the swatch, the view's maps and both text boxes, and is then
        /// published.
        /// </summary>
        private void UpdateValue()
        {
            // Skipped while RebuildPicker moves the sliders. When attached, RebuildPicker calls
            // this once afterwards itself.
            if (_duringUpdate == true)
                return;
            global::System.Windows.Media.Color color;
            // If there is no hue slider, the block below is skipped, and this all-zero color is
            // what reaches the text boxes and ValueChanged.
            color = global::System.Windows.Media.Color.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
            global::System.Windows.Media.Color hSLColor;
            hSLColor = global::System.Windows.Media.Color.FromArgb((byte)(255), (byte)(255), (byte)(0), (byte)(0));
            if (this._hueSlider != null)
            {
                double hue;
                hue = this._hueSlider.Value;
                double saturation;
                saturation = this._imageMapSlider.Value;
                double lightness;
                lightness = 1 - this._imageMapSlider.YValue;
                double alpha;
                alpha = 1 - this._transparencySlider.Value;
                // The hue thumb shows the bare hue at full saturation and half lightness, whatever
                // the other sliders say. The map thumb and the swatch show the full color,
                // including alpha.
                hSLColor = global::Infragistics.ColorUtil.FromAHSL(1, hue, 1, .5);
                color = global::Infragistics.ColorUtil.FromAHSL(alpha, hue, saturation, lightness);
                this._hueSlider.ThumbBackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(hSLColor.A), (byte)(hSLColor.R), (byte)(hSLColor.G), (byte)(hSLColor.B));
                this._imageMapSlider.ThumbBackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(color.A), (byte)(color.R), (byte)(color.G), (byte)(color.B));
                this._selectedColorSwatch.BackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(color.A), (byte)(color.R), (byte)(color.G), (byte)(color.B));
                View.UpdateImageMap(this._hueSlider.Value);
                View.UpdateTransparencyFabric(0); // transparency fabric
                // Passes hue, saturation and lightness computed the same way as above; alpha is
                // not passed.
                View.UpdateTransparencyMap(this._hueSlider.Value, this._imageMapSlider.Value, 1 - this._imageMapSlider.YValue);
            }
            if (this._rgbaText != null)
            {
                string rgbaStr;
                // Alpha appears as a fraction rounded to three decimals. A = 128 gives 128 / 255 =
                // 0.50196, times 1000 is 501.96, which rounds to 502 and shows as 0.502. ToString
                // uses the current culture, so the decimal separator follows it.
                rgbaStr = color.R.ToString() + ", " + color.G.ToString() + ", " + color.B.ToString() + ", " + (Math.Round(color.A / (double)255 * 1000) / 1000).ToString();
                this._rgbaText.Value = rgbaStr;
            }
            if (this._hexText != null)
            {
                string hexStr;
                hexStr = global::Infragistics.ColorUtil.ColorToString(color, false);
                this._hexText.Value = hexStr;
            }
            // Publishes through OnSelectedValueChanged rather than the Value setter, which would
            // rebuild the sliders from this same color.
            OnSelectedValueChanged(global::Infragistics.BrushUtil.FromArgb((byte)(color.A), (byte)(color.R), (byte)(color.G), (byte)(color.B)));
        }
        #endregion

        private void _hueSliderValueChanging(object sender, NativeUISliderValueChangedEventArgs args)
        {
            this.UpdateValue();
        }

        private void UpdateButtonColors()
        {
        }
        private void UpdateStyle()
        {
        }

        /// <summary>
        /// Needs BuildLayout to have run; that is where _mainGrid is stored and made focusable.
        /// </summary>
        internal void Focus()
        {
            this._mainGrid.Focus();
        }

        [DontObfuscate()]
        [SuppressWidgetMember()]
        public void OnAttachedToUI()
        {
            // Attachment is left to the view. _attached is set by OnLoaded, not by this method.
            View.OnAttachedToUI();
        }

        [DontObfuscate()]
        [SuppressWidgetMember()]
        public void OnDetachedFromUI()
        {
            View.OnDetachedFromUI();
        }

        private void SetTheme()
        {
        }

        private void SetDensity()
        {
        }

        internal void ClearValue()
        {
            // Goes through the setter, so unless the current brush already equals this color, the
            // picker is rebuilt and ValueChanged is raised.
            this.Value = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
        }

        /// <summary>
        /// The solid color carried by Value, as found by ColorUtil.ExtractColor. When no color can
        /// be extracted, it falls back to the same ARGB components as the initial _value, so
        /// RebuildPicker always has a color to position the sliders from.
        /// </summary>
        internal global::System.Windows.Media.Color CurrentColor
        {
            get
            {
                global::System.Tuple<bool, global::System.Windows.Media.Color> tuple;
                tuple = global::Infragistics.ColorUtil.ExtractColor(this.Value);
                bool extracted;
                extracted = tuple.Item1;
                if (extracted)
                    return tuple.Item2;
                return global::System.Windows.Media.Color.FromArgb((byte)(255), (byte)(0), (byte)(0), (byte)(255));
            }
        }
        /// <summary>
        /// The inverse of UpdateValue. It converts CurrentColor to alpha, hue, saturation and
        /// lightness, then places the sliders, inverting transparency and map Y the same way
        /// UpdateValue inverts them back.
        /// </summary>
        private void RebuildPicker()
        {
            // The array is read as alpha, hue, saturation, lightness, in that order.
            double[] aHSL = global::Infragistics.ColorUtil.GetAHSL(this.CurrentColor);
            this._duringUpdate = true;
            // A hue of -1 from GetAHSL becomes 0, which keeps the hue slider inside its 0 to 360
            // range.
            this._hueSlider.Value = aHSL[1] == -1 ? 0 : aHSL[1];
            this._transparencySlider.Value = 1 - aHSL[0];
            this._imageMapSlider.Value = aHSL[2];
            this._imageMapSlider.YValue = 1 - aHSL[3];
            this._duringUpdate = false;
            // Before OnLoaded, only the slider positions change. Once attached, UpdateValue
            // refreshes everything else and republishes the color, so a rebuild can raise
            // ValueChanged.
            if (this._attached == true)
                this.UpdateValue();
        }
        private void UpdateText()
        {
        }

        internal void Reset()
        {
        }

        /// <summary>
        /// Marks the panel attached and has the view create the map, hue, fabric and transparency
        /// bitmaps in their holders, then syncs the sliders to Value. Because _attached is set
        /// first, RebuildPicker calls UpdateValue itself, and the explicit call after it runs
        /// UpdateValue a second time. This relies on BuildLayout having filled the holder and
        /// slider fields.
        /// </summary>
        internal void OnLoaded()
        {
            this._attached = true;
            View.CreateImageMap(this._imageMapHolder);
            View.CreateHueMap(this._hueMapHolder);
            View.CreateTransparencyFabric(this._selectedColorSwatchHolder);
            View.CreateTransparencyMap(this._transparencyMapHolder);
            this.RebuildPicker();
            this.UpdateValue();
        }

        /// <summary>
        /// Fills a row-major ARGB buffer, indexed i * pixelWidth + j, for the saturation and
        /// lightness square at the hue slider's current hue. Saturation grows from 0 in the left
        /// column to (width - 1) / width in the right column. Lightness falls from 1 in the top row
        /// toward 1 / height in the bottom row. The buffer must hold at least width times height
        /// entries.
        /// </summary>
        internal void FillImageMapPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {
            double hue;
            hue = this._hueSlider.Value;
            double alpha;
            alpha = 1;
            int alphaInt;
            alphaInt = 255;
            for (int i = 0; i < pixelHeight; i++)
            {
                var yValue = (((double)i) / (double)(pixelHeight));
                for (int j = 0; j < pixelWidth; j++)
                {
                    var xValue = (((double)j) / (double)(pixelWidth));
                    double lightness;
                    lightness = (1 - yValue);
                    global::System.Double r;
                    global::System.Double g;
                    global::System.Double b;
                    // The leftmost column has zero saturation, so each of its pixels is pure gray
                    // at that row's lightness.
                    if (xValue == 0)
                    {
                        r = lightness;
                        g = lightness;
                        b = lightness;
                    }
                    else
                    {
                        // HSL to RGB conversion: q and p are the upper and lower channel levels
                        // for this lightness and saturation. For example, lightness 0.75 and
                        // saturation 0.5 give q = 0.75 + 0.5 - 0.375 = 0.875 and p = 1.5 - 0.875 =
                        // 0.625.
                        double q = lightness < .5 ? lightness * (1 + xValue) : lightness + xValue - lightness * xValue;
                        double p = 2 * lightness - q;
                        {
                            double kh;
                            double t;
                            // Hue becomes a fraction of a turn. Red uses it shifted by +1/3, green
                            // unshifted and blue shifted by -1/3, each wrapped into 0..1. A
                            // channel rises linearly below 1/6, stays at q up to 1/2, falls
                            // linearly up to 2/3 and stays at p after that. With hue 0 and the q
                            // and p above, red gets q while green and blue get p: 0.875, 0.625,
                            // 0.625.
                            kh = ((double)hue / (double)360);
                            t = kh + .33333333333333331;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                r = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                r = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                r = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                r = p;
                            }
                            t = kh;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                g = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                g = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                g = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                g = p;
                            }
                            t = kh - 0.33333333333333331;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                b = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                b = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                b = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                b = p;
                            }
                        }
                    }
                    // Channels are scaled to 0–255 and truncated, not rounded. For example, 0.875
                    // * 255 = 223.125 becomes 223 and 0.625 * 255 = 159.375 becomes 159. Alpha is
                    // fixed at 1 here, so the multiplication leaves the values unchanged.
                    r *= 255;
                    g *= 255;
                    b *= 255;
                    int ri;
                    ri = (int)(r * alpha);
                    int gi;
                    gi = (int)(g * alpha);
                    int bi;
                    bi = (int)(b * alpha);
                    // Packs the pixel as 0xAARRGGBB. Shifting 255 left by 24 sets the sign bit, so
                    // every opaque pixel is a negative int; only the bit pattern matters.
                    Int32 pixel = (alphaInt << 24) | (ri << 16) | (gi << 8) | bi;
                    pixels[i * pixelWidth + j] = pixel;
                }
            }
        }

        /// <summary>
        /// Same conversion, but with saturation fixed at 1, lightness at 0.5, and hue taken from
        /// the column as 360 * j / width. Every row is therefore identical. With q = 1 and p = 0,
        /// column 120 of a 360-pixel-wide buffer has hue 1/3. Green gets q = 1 and blue gets 0,
        /// while red lands on the 2/3 boundary where either branch gives about p = 0, so the pixel
        /// is pure green.
        /// </summary>
        internal void FillHueMapPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {
            double alpha;
            alpha = 1;
            int alphaInt;
            alphaInt = 255;
            for (int i = 0; i < pixelHeight; i++)
            {
                var yValue = (((double)i) / (double)(pixelHeight));
                for (int j = 0; j < pixelWidth; j++)
                {
                    var xValue = (((double)j) / (double)(pixelWidth));
                    double saturation;
                    saturation = 1;
                    double lightness;
                    lightness = 0.5;
                    double hue;
                    hue = 360 * xValue;
                    global::System.Double r;
                    global::System.Double g;
                    global::System.Double b;
                    if (saturation == 0)
                    {
                        r = lightness;
                        g = lightness;
                        b = lightness;
                    }
                    else
                    {
                        double q = lightness < .5 ? lightness * (1 + saturation) : lightness + saturation - lightness * saturation;
                        double p = 2 * lightness - q;
                        {
                            double kh;
                            double t;
                            kh = ((double)hue / (double)360);
                            t = kh + .33333333333333331;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                r = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                r = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                r = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                r = p;
                            }
                            t = kh;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                g = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                g = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                g = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                g = p;
                            }
                            t = kh - 0.33333333333333331;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                b = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                b = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                b = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                b = p;
                            }
                        }
                    }
                    r *= 255;
                    g *= 255;
                    b *= 255;
                    int ri;
                    ri = (int)(r * alpha);
                    int gi;
                    gi = (int)(g * alpha);
                    int bi;
                    bi = (int)(b * alpha);
                    Int32 pixel = (alphaInt << 24) | (ri << 16) | (gi << 8) | bi;
                    pixels[i * pixelWidth + j] = pixel;
                }
            }
        }

        /// <summary>
        /// Returns 0 until BuildLayout has stored the hue slider, so it can be called before the
        /// layout exists.
        /// </summary>
        internal double GetCurrentHueValue()
        {
            if(this._hueSlider != null)
            {
                return this._hueSlider.Value;
            }
            return 0;
        }

        /// <summary>
        /// Fills an opaque checkerboard of 10 by 10 pixel cells. A cell whose column block j / 10
        /// plus row block i / 10 is even gets 100 in every channel; otherwise it gets 255. Integer
        /// division decides the blocks: pixel i = 5, j = 12 lies in blocks 0 and 1, the sum is 1,
        /// so it gets 255.
        /// </summary>
        internal void FillTransparencyFabricPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {
            var hue = this._hueSlider.Value;
            int alpha = 255;
            for (int i = 0; i < pixelHeight; i++)
            {
                var yValue = (((double)i) / (double)(pixelHeight));
                for (int j = 0; j < pixelWidth; j++)
                {
                    var xValue = (((double)j) / (double)(pixelWidth));

                    bool isWhite = (((int)(j / 10) + (int)(i / 10)) % 2) == 0;
                    double r = 100;
                    double g = 100;
                    double b = 100;
                    if (!isWhite)
                    {
                        r = (255);
                        g = (255);
                        b = (255);
                    }
                    int ri = (int)r;
                    int gi = (int)g;
                    int bi = (int)b;
                    if(ri > 255)
                    {
                        ri = 255;
                    }
                    if (gi > 255)
                    {
                        gi = 255;
                    }
                    if (bi > 255)
                    {
                        bi = 255;
                    }
                    Int32 pixel = (alpha << 24) | (ri << 16) | (gi << 8) | bi;
                    pixels[i * pixelWidth + j] = pixel;
                }
            }
        }

        /// <summary>
        /// Renders the current color over the same 10-pixel checkerboard. Hue comes from the hue
        /// slider; saturation and lightness are read once from the map slider before the loops. The
        /// effective alpha drops from 1 in the top row toward 1 / height in the bottom row, so the
        /// strip fades from the color into the checkerboard. Every output pixel stays opaque, and
        /// the transparency is simulated by the blend.
        /// </summary>
        internal void FillTransparencySliderPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {
            double hue;
            hue = this._hueSlider.Value;
            double alpha;
            alpha = 1;
            int alphaInt;
            alphaInt = 255;
            double lightness;
            lightness = (1 - this._imageMapSlider.YValue);
            double saturation;
            saturation = this._imageMapSlider.Value;

            for (int i = 0; i < pixelHeight; i++)
            {
                var yValue = (((double)i) / (double)(pixelHeight));
                for (int j = 0; j < pixelWidth; j++)
                {
                    var xValue = (((double)j) / (double)(pixelWidth));
                    double s;
                    s = saturation;
                    double l;
                    l = lightness;
                    global::System.Double r;
                    global::System.Double g;
                    global::System.Double b;
                    if (s == 0)
                    {
                        r = l;
                        g = l;
                        b = l;
                    }
                    else
                    {
                        double q = l < .5 ? l * (1 + s) : l + s - l * s;
                        double p = 2 * l - q;
                        {
                            double kh;
                            double t;
                            kh = ((double)hue / (double)360);
                            t = kh + .33333333333333331;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                r = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                r = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                r = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                r = p;
                            }
                            t = kh;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                g = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                g = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                g = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                g = p;
                            }
                            t = kh - 0.33333333333333331;
                            t = t < 0 ? t + 1 : t > 1 ? t - 1 : t;
                            if (t < .16666666666666666)
                            {
                                b = p + (q - p) * 6 * t;
                            }
                            else if (t < .5)
                            {
                                b = q;
                            }
                            else if (t < .66666666666666663)
                            {
                                b = p + (q - p) * 6 * (0.66666666666666663 - t);
                            }
                            else
                            {
                                b = p;
                            }
                        }
                    }
                    r *= 255;
                    g *= 255;
                    b *= 255;

                    double eAlpha = alpha * (1 - yValue);

                    bool isWhite = (((int)(j / 10) + (int)(i / 10)) % 2) == 0;
                    double rPrime, gPrime, bPrime;
                    rPrime = 100;

                    gPrime = 100;
                    bPrime = 100;
                    if (!isWhite)
                    {
                        rPrime = (255);
                        gPrime = (255);
                        bPrime= (255);
                    }

                    // Alpha blend per channel: color * eAlpha + checker * (1 - eAlpha). For
                    // example, red 255 over a 100 cell at eAlpha 0.25 gives 63.75 + 75 = 138.75,
                    // truncated to 138.
                    int ri = (int)(r * eAlpha + rPrime * (1 - eAlpha));
                    int gi = (int)(g * eAlpha + gPrime * (1 - eAlpha));
                    int bi = (int)(b * eAlpha + bPrime * (1 - eAlpha));
                    if (ri > 255)
                    {
                        ri = 255;
                    }
                    if (gi > 255)
                    {
                        gi = 255;
                    }
                    if (bi > 255)
                    {
                        bi = 255;
                    }
                    int ai = alphaInt;
                    Int32 pixel = (ai << 24) | (ri << 16) | (gi << 8) | bi;
                    pixels[i * pixelWidth + j] = pixel;
                }
            }
        }

        private static readonly string ArrowBackSvgPath = "M15.41 16.59L10.83 12l4.58-4.59L14 6l-6 6 6 6 1.41-1.41z";

        private static readonly string ArrowForwardSvgPath = "M8.59 16.59L13.17 12 8.59 7.41 10 6l6 6-6 6-1.41-1.41z";

        /// <summary>
        /// Takes exactly fifteen elements in a fixed order and casts each one to its expected type,
        /// so a reordered or short array fails with a cast or index exception. It sets orientation,
        /// colors, margins, labels, theme and density, places everything in a grid of four rows and
        /// three columns, wires the buttons and sliders, and hands the grid to the view. Theme and
        /// density are copied from the current property values at this moment.
        /// </summary>
        private void BuildLayout(object[] objs)
        {
            global::Infragistics.NativeUIGrid columnContainer = (global::Infragistics.NativeUIGrid)objs[0];
            global::Infragistics.NativeUIGrid colorTabGrid = (global::Infragistics.NativeUIGrid)objs[1];
            global::Infragistics.NativeUIContent imageMapHolder = (global::Infragistics.NativeUIContent)objs[2];
            global::Infragistics.NativeUISlider imageMapSlider = (global::Infragistics.NativeUISlider)objs[3];
            global::Infragistics.NativeUIContent transparencyMapHolder = (global::Infragistics.NativeUIContent)objs[4];
            global::Infragistics.NativeUISlider transparencySlider = (global::Infragistics.NativeUISlider)objs[5];
            global::Infragistics.NativeUIContent hueMapHolder = (global::Infragistics.NativeUIContent)objs[6];
            global::Infragistics.NativeUISlider hueSlider = (global::Infragistics.NativeUISlider)objs[7];
            global::Infragistics.NativeUIInput rgbaText = (global::Infragistics.NativeUIInput)objs[8];
            global::Infragistics.NativeUIGrid buttonGrid = (global::Infragistics.NativeUIGrid)objs[9];
            global::Infragistics.NativeUIButton okButton = (global::Infragistics.NativeUIButton)objs[10];
            global::Infragistics.NativeUIButton resetButton = (global::Infragistics.NativeUIButton)objs[11];
            global::Infragistics.NativeUIGrid inputContainer = (global::Infragistics.NativeUIGrid)objs[12];
            global::Infragistics.NativeUIInput hexText = (global::Infragistics.NativeUIInput)objs[13];
            global::Infragistics.NativeUIGrid selectedColorSwatch = (global::Infragistics.NativeUIGrid)objs[14];
            // UpdateValue reads the map slider through 1 - YValue and the transparency slider
            // through 1 - Value. These orientations and those inversions together decide which end
            // is light and which is opaque.
            imageMapSlider.Orientation = global::Infragistics.NativeUISliderOrientation.TopToBottom;
            hueSlider.Orientation = global::Infragistics.NativeUISliderOrientation.LeftToRight;
            transparencySlider.Orientation = global::Infragistics.NativeUISliderOrientation.BottomToTop;
            // Bars get a fully transparent background. Each slider shares its grid cell with the
            // holder of its bitmap.
            imageMapSlider.BarBackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
            hueSlider.BarBackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
            transparencySlider.BarBackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(0), (byte)(0), (byte)(0), (byte)(0));
            // Each slider gets the same margin as the holder of its bitmap, and later they share a
            // grid cell, so the slider covers exactly the bitmap's area.
            transparencySlider.Margin = new Thickness(0, 5, 5, 0);
            transparencyMapHolder.Margin = new Thickness(0, 5, 5, 0);
            okButton.Label = "Ok";
            okButton.BaseTheme = this.BaseTheme;
            resetButton.Label = "Cancel";
            resetButton.BaseTheme = this.BaseTheme;
            hueSlider.Margin = new Thickness(5, 0, 5, 2);
            hueMapHolder.Margin = new Thickness(5, 0, 5, 2);
            imageMapSlider.Margin = new Thickness(5, 5, 5, 0);
            imageMapHolder.Margin = new Thickness(5, 5, 5, 0);
            // DEFAULT_FONT_SIZE doubles as the swatch's top margin, 16.
            selectedColorSwatch.Margin = new Thickness(5, DEFAULT_FONT_SIZE, 0, 11);
            selectedColorSwatch.BackgroundColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(255), (byte)(0), (byte)(0));
            colorTabGrid.SetRow(selectedColorSwatch, 0);
            colorTabGrid.SetColumn(selectedColorSwatch, 0);
            colorTabGrid.AddChild(selectedColorSwatch);
            // Two equal percentage columns place rgba and hex side by side.
            inputContainer.AddColumnDefinition(0, global::Infragistics.NativeUIGridWidthType.Percentage, 1);
            inputContainer.AddColumnDefinition(1, global::Infragistics.NativeUIGridWidthType.Percentage, 1);
            inputContainer.Margin = new Thickness(5, 2, 5, 2);
            inputContainer.SetColumn(rgbaText, 0);
            rgbaText.Margin = new Thickness(0, 0, 2, 0);
            rgbaText.DesiredDisplayType = global::Infragistics.NativeUIInputDisplayType.Always;
            rgbaText.DesiredDisplayDensity = this.Density;
            rgbaText.BaseTheme = this.BaseTheme;
            rgbaText.Label = "rgba";
            hexText.Margin = new Thickness(0, 0, 2, 0);
            hexText.DesiredDisplayType = global::Infragistics.NativeUIInputDisplayType.Always;
            hexText.DesiredDisplayDensity = this.Density;
            hexText.BaseTheme = this.BaseTheme;
            hexText.Label = "hex";
            inputContainer.SetColumn(hexText, 1);
            inputContainer.AddChild(rgbaText);
            inputContainer.AddChild(hexText);
            okButton.Margin = new Thickness(5, 2, 5, 2);
            resetButton.Margin = new Thickness(5, 2, 5, 2);
            okButton.DesiredDisplayDensity = this.Density;
            resetButton.DesiredDisplayDensity = this.Density;
            // Assigned with =, so these replace any earlier click handler instead of adding to it.
            okButton.Clicked = new NativeUIButtonClickedEventHandler(this.okButton_clicked);
            resetButton.Clicked = new NativeUIButtonClickedEventHandler(this.resetButton_clicked);
            // Row 0 is 175 px tall for the map area, and rows 1 to 3 size to the hue strip, the
            // inputs and the buttons. Columns are 90 px for the swatch, 175 px for the square map
            // and 25 px for the transparency strip, 290 px in all. The lower rows span all three
            // columns.
            columnContainer.AddRowDefinition(0, global::Infragistics.NativeUIGridHeightType.Pixels, 175);
            columnContainer.AddRowDefinition(1, global::Infragistics.NativeUIGridHeightType.Auto, 0);
            columnContainer.AddRowDefinition(2, global::Infragistics.NativeUIGridHeightType.Auto, 0);
            columnContainer.AddRowDefinition(3, global::Infragistics.NativeUIGridHeightType.Auto, 0);
            columnContainer.AddColumnDefinition(0, global::Infragistics.NativeUIGridWidthType.Pixels, 90);
            columnContainer.AddColumnDefinition(1, global::Infragistics.NativeUIGridWidthType.Pixels, 175);
            columnContainer.AddColumnDefinition(2, global::Infragistics.NativeUIGridWidthType.Pixels, 25);
            columnContainer.SetRow(colorTabGrid, 0);
            columnContainer.SetColumn(colorTabGrid, 0);
            columnContainer.SetRow(imageMapHolder, 0);
            columnContainer.SetColumn(imageMapHolder, 1);
            columnContainer.SetRow(imageMapSlider, 0);
            columnContainer.SetColumn(imageMapSlider, 1);
            columnContainer.SetRow(transparencyMapHolder, 0);
            columnContainer.SetColumn(transparencyMapHolder, 2);
            columnContainer.SetRow(transparencySlider, 0);
            columnContainer.SetColumn(transparencySlider, 2);
            columnContainer.SetRow(hueMapHolder, 1);
            columnContainer.SetColumn(hueMapHolder, 0);
            columnContainer.SetColumnSpan(hueMapHolder, 3);
            columnContainer.SetRow(hueSlider, 1);
            columnContainer.SetColumn(hueSlider, 0);
            columnContainer.SetColumnSpan(hueSlider, 3);
            columnContainer.SetRow(inputContainer, 2);
            columnContainer.SetColumn(inputContainer, 0);
            columnContainer.SetColumnSpan(inputContainer, 3);
            columnContainer.SetRow(buttonGrid, 3);
            columnContainer.SetColumn(buttonGrid, 0);
            columnContainer.SetColumnSpan(buttonGrid, 3);
            buttonGrid.AddColumnDefinition(0, global::Infragistics.NativeUIGridWidthType.Percentage, 1);
            buttonGrid.AddColumnDefinition(1, global::Infragistics.NativeUIGridWidthType.Percentage, 1);
            buttonGrid.SetColumn(okButton, 0);
            buttonGrid.SetColumn(resetButton, 1);
            buttonGrid.AddChild(okButton);
            buttonGrid.AddChild(resetButton);
            columnContainer.AddChild(colorTabGrid);
            columnContainer.AddChild(imageMapHolder);
            columnContainer.AddChild(imageMapSlider);
            columnContainer.AddChild(transparencyMapHolder);
            columnContainer.AddChild(transparencySlider);
            columnContainer.AddChild(hueMapHolder);
            columnContainer.AddChild(hueSlider);
            columnContainer.AddChild(inputContainer);
            columnContainer.AddChild(buttonGrid);
            View.AttachMainGrid(columnContainer);
            // From here on the panel keeps its own references. Until this point the slider, input
            // and holder fields are null.
            _mainGrid = columnContainer;
            _mainGrid.IsFocusable = true;
            _hueSlider = hueSlider;
            _transparencySlider = transparencySlider;
            _transparencyMapHolder = transparencyMapHolder;
            _imageMapSlider = imageMapSlider;
            _selectedColorSwatch = selectedColorSwatch;
            _rgbaText = rgbaText;
            _hexText = hexText;
            // The ranges the conversion code relies on: hue in degrees from 0 to 360, which the
            // Fill methods divide by 360, and fractions from 0 to 1 for transparency and both map
            // axes.
            _hueSlider.Min = 0;
            _hueSlider.Max = 360;
            _hueSlider.ThumbOutlineColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(255), (byte)(255), (byte)(255));
            _hueSlider.ThumbRidgesColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(255), (byte)(255), (byte)(255));
            _transparencySlider.Min = 0;
            _transparencySlider.Max = 1;
            _imageMapSlider.ThumbOutlineColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(155), (byte)(155), (byte)(155));
            _imageMapSlider.ThumbRidgesColor = global::Infragistics.BrushUtil.FromArgb((byte)(255), (byte)(255), (byte)(255), (byte)(255));
            _imageMapSlider.Min = 0;
            _imageMapSlider.Max = 1;
            _imageMapSlider.YMin = 0;
            _imageMapSlider.YMax = 1;
            // The in-progress and final change of each slider call the same handler, so the color
            // updates while dragging and again on release. All of them pass through UpdateValue
            // and are muted by _duringUpdate.
            _hueSlider.ValueChanging = new NativeUISliderValueChangedEventHandler(this._hueSliderValueChanging);
            _hueSlider.ValueChanged = new NativeUISliderValueChangedEventHandler(this._hueSliderValueChanging);
            _transparencySlider.ValueChanging = new NativeUISliderValueChangedEventHandler(this._transparencySliderValueChanging);
            _transparencySlider.ValueChanged = new NativeUISliderValueChangedEventHandler(this._transparencySliderValueChanging);
            _imageMapSlider.ValueChanging = new NativeUISliderValueChangedEventHandler(this._imageMapSliderValueChanging);
            _imageMapSlider.ValueChanged = new NativeUISliderValueChangedEventHandler(this._imageMapSliderValueChanging);
            // The holders are stored last. OnLoaded passes them to the view, and colorTabGrid,
            // which contains the swatch, receives the transparency fabric.
            _imageMapHolder = imageMapHolder;
            _hueMapHolder = hueMapHolder;
            _selectedColorSwatchHolder = colorTabGrid;
        }
    }
}
