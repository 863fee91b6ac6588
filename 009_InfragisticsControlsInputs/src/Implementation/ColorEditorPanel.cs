/*
 * Implements a color picker panel with a saturation/luminosity square, a hue bar, a transparency
 * bar, a swatch of the chosen color, rgba and hex text boxes, and Ok and Cancel buttons, all built
 * from native UI components in InitializeUI. The paired view owns the drawing surfaces and calls
 * back into the Fill*Pixels methods to paint them from the current slider positions. Slider moves
 * flow through UpdateValue, which turns the hue, square and transparency positions into a color,
 * refreshes the swatch, maps and text, and raises ValueChanged. Assigning Value goes the other way
 * through RebuildPicker, which moves the sliders to match the brush. The _duringUpdate flag keeps
 * these two paths from feeding into each other, and OnLoaded must run after InitializeUI so that
 * the sliders and map holders exist.
 */
using System;
using System.Linq;
using System.Windows.Media;
using System.ComponentModel;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;
using Infragistics.Controls.Theming;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Theming.Implementation;
namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Model half of the panel. It holds the public properties and color state, builds the
	/// component tree, and drives the ColorEditorPanelView that it creates in the constructor and
	/// reaches through View.
	/// </summary>
	[WpfWidget("XamColorEditorPanel") ]
	[Widget("ColorEditorPanel") ]
	[WidgetElement()]
	[WidgetDependencyProperty()]
	[XamWrapper()]
	[MainWidget("ColorEditorPanel") ]

    [JsonAPIWidget("ColorEditorPanel")]
	
internal class ColorEditorPanel: System.Runtime.CompilerServices.IWidgetInternalObject, System.ComponentModel.INotifyPropertyChanged{
/// <summary>
/// Wrapper object exposed through IWidgetInternalObject; while this field is null, the interface
/// getter below creates a new wrapper on each read.
/// </summary>
internal Infragistics.Controls.Inputs.Implementation.XamColorEditorPanel ExternalObject;
///<summary>
///Creates a new ExternalObject instance for this implementation object.
///This is primarily used by the generated code in WPF when
///no ExternalObject instance has been assigned yet.
///</summary>
internal virtual Infragistics.Controls.Inputs.Implementation.XamColorEditorPanel CreateExternalObject()
			{
				Infragistics.Controls.Inputs.Implementation.XamColorEditorPanel newObject;    
					// The wrapper is built around this instance and notified once before it is
					// returned; this method does not store it in ExternalObject.
					newObject = new Infragistics.Controls.Inputs.Implementation.XamColorEditorPanel(this);
newObject.OnImplementation_PropertyChanged(System.String.Empty);
return newObject;
			}
object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject 
{
get { return this.ExternalObject != null ? this.ExternalObject : CreateExternalObject();}
}
/// <summary>
/// Set once in the constructor. Almost every UI operation here is forwarded to the view without a
/// null check, so it has to stay assigned.
/// </summary>
private Infragistics.Controls.Inputs.Implementation.ColorEditorPanelView _view;
internal Infragistics.Controls.Inputs.Implementation.ColorEditorPanelView View
		{
			get
			{
				return this._view;
			}
			set
			{
				this._view = value;
			}
		}
#region Actual Implementation
#region Private Members





private const double DEFAULT_FONT_SIZE = 16;

internal const string DEFAULT_FONT_NAME = "Verdana";

private System.Windows.Media.Brush _activeColor;
/// <summary>
/// Updated to the current Value after each ValueChanged raise and after each Value assignment; it
/// starts as fully transparent black.
/// </summary>
internal System.Windows.Media.Brush _setupColor = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
/// <summary>
/// Baseline that the Cancel button restores. Value assignments and the Ok button reset it to the
/// current value, while slider moves leave it alone.
/// </summary>
private System.Windows.Media.Brush _oldValue = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
/// <summary>
/// Starts as opaque blue (A 255, R 0, G 0, B 255), the same color CurrentColor falls back to when
/// no color can be extracted from a brush.
/// </summary>
private System.Windows.Media.Brush _value = Infragistics.BrushUtil.FromArgb((byte)255, (byte)0, (byte)0, (byte)255);
private Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Cosy;
private Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme = Infragistics.Controls.Theming.Implementation.BaseControlTheme.DenaliLight;
/// <summary>
/// Default theme brushes, given as alpha, red, green and blue bytes; BackgroundColor starts fully
/// transparent because its alpha is 0.
/// </summary>
private System.Windows.Media.Brush _backgroundColor = Infragistics.BrushUtil.FromArgb((byte)0, (byte)255, (byte)255, (byte)255);
private System.Windows.Media.Brush _selectedColorBorderColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)33, (byte)150, (byte)243);
private System.Windows.Media.Brush _selectedFocusColorBorderColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)21, (byte)112, (byte)184);
private System.Windows.Media.Brush _focusColorBorderColor = Infragistics.BrushUtil.FromArgb((byte)76, (byte)33, (byte)150, (byte)243);
private System.Windows.Media.Brush _hoverBackgroundColor = Infragistics.BrushUtil.FromArgb((byte)50, (byte)186, (byte)191, (byte)199);
private System.Windows.Media.Brush _textColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)24, (byte)29, (byte)31);
private Infragistics.FontInfo _textStyle;
/// <summary>
/// The component references below stay null until the InitializeUI callback assigns them.
/// UpdateValue and GetCurrentHueValue test _hueSlider as the sign that all of them are set.
/// </summary>
private Infragistics.NativeUIGrid _mainGrid;
private Infragistics.NativeUISlider _hueSlider;
private Infragistics.NativeUISlider _transparencySlider;
private Infragistics.NativeUIContent _transparencyMapHolder;
private Infragistics.NativeUISlider _imageMapSlider;
private Infragistics.NativeUIGrid _selectedColorSwatch;
private Infragistics.NativeUIInput _rgbaText;
private Infragistics.NativeUIInput _hexText;

private Infragistics.NativeUIContent _imageMapHolder;
private Infragistics.NativeUIContent _hueMapHolder;
private Infragistics.NativeUIGrid _selectedColorSwatchHolder;
/// <summary>
/// Property names passed to PropertyChanged and matched by the switch in PropertyUpdatedOverride;
/// they must stay constants to serve as case labels.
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

/// <summary>
/// True only while RebuildPicker positions the sliders; UpdateValue returns at once while it is
/// set.
/// </summary>
private bool _duringUpdate = false;
/// <summary>
/// Set by OnLoaded and never cleared here; until then RebuildPicker moves the sliders without
/// recomputing the color.
/// </summary>
private bool _attached = false;
private SRProvider _sr;
    #endregion
#region Constructor
        /// <summary>
        /// Registers the native input factory before anything is built. It then creates the view
        /// and links it back to this model before View.OnInit runs, so the view can reach the model
        /// during its initialization.
        /// </summary>
        public ColorEditorPanel()
{
NativeUIInputsFactory.Register();
this._activeColor = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
Implementation.ColorEditorPanelView view = new Implementation.ColorEditorPanelView();
view.Model = this;
                    // View must be assigned before the next line, which reaches the view through
                    // this property.
                    this.View = view;
View.OnInit();
}
#endregion 
#region Events
/// <summary>
/// Event handler delegate for Closed event
/// </summary>
/// <param name="sender">Event source</param>
/// <param name="e">Event arguments</param>
[WidgetHighFrequencyEvent()]
internal event ColorEditorPanelClosedEventHandler Closed;
/// <summary>
/// Raised after both Ok and Cancel, once the value has been confirmed or restored.
/// </summary>
internal void OnClose()
        {
            if ((this.Closed != null))
            {
                this.Closed(this, new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelClosedEventArgs());
            }
        }
/// <summary>
/// Event handler delegate for ValueChanged event
/// </summary>
/// <param name="sender">Event source</param>
/// <param name="e">Event arguments</param>
        public event Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChanged ValueChanged;
/// <summary>
/// Event handler delegate for Changing event
/// </summary>
/// <param name="sender">Event source</param>
/// <param name="e">Event arguments</param>
[WidgetHighFrequencyEvent()]
public event ColorEditorPanelSelectedValueChanged ValueChanging;
/// <summary>
/// Stores the new brush and raises ValueChanged with the brush it replaced. Unlike the Value
/// setter, it raises no PropertyChanged, does not touch _oldValue and does not rebuild the picker,
/// which is why UpdateValue uses it for slider moves.
/// </summary>
internal void OnSelectedValueChanged(System.Windows.Media.Brush value)
        {
// Read before the assignment so that the event can report the replaced brush.
var oldValue = this._value;
this._value = value;
            if ((this.ValueChanged != null))
            {
                this.ValueChanged(this, new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs() { OldValue = oldValue, NewValue = value });
            }
// Runs after the handlers, so they still see _setupColor at its previous value.
this._setupColor = this.Value;
        }
#endregion
#region Public Members
public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
    /// <summary>
    /// Asks the UI component to calculates the right size such that
    /// it can be used in a constrained space histing the right line break
    /// opportunities
    /// </summary>
    /// <param name="size">The new size available to the widget</param>
    [DontObfuscate()]
    [SuppressWidgetMember()]
    public void NotifySizeChanged(System.Windows.Size size)
        {
            this.View.NotifySizeChanged(size);
        }	
/// <summary>
/// Provides for direct setting the containing object for the widget.
/// This is often used with non-FW widgets that have not realy UI tree connency.
/// </summary>
[DontObfuscate()]
[SuppressWidgetMember()]
public void ProvideContainer(System.Object container)
		{
         this.View.OnContainerProvided(container);
		}
        
        /// <summary>
        /// Creates the string-resource provider on first read and binds it to the panel's bundle
        /// id; later reads reuse the same instance.
        /// </summary>
        private Infragistics.SRProvider SRProvider
            
        {
            get
            {
				if( this._sr == null )
                {
                    this._sr = new Infragistics.SRProvider();
                    this._sr.SetBundleId("ColorEditorPanel");
                }
                return this._sr;
				
            }
        }


			/// <summary>
			/// Gets/sets Value.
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
				set
				{
					// The != below compares brush references. Assigning a different brush object
					// of the same color still reports a change, and PropertyUpdatedOverride then
					// compares colors to decide whether the picker needs rebuilding.
					Brush oldValue = this._value;
					// _oldValue takes the replaced brush here, but PropertyUpdatedOverride
					// overwrites it with the new value whenever a change is reported.
					this._oldValue = oldValue;
                    this._value = value;
					if (oldValue != this._value)
                    {
						// Only real changes go on to OnPropertyChanged, so assigning the same
						// brush object again raises no PropertyChanged and rebuilds nothing.
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.ValuePathPropertyName, oldValue, this._value);
					}
				}
			}
		


			/// <summary>
			/// Gets/sets Density.Default value is "Cosy"
			/// </summary>
			[WidgetDefaultString("Cosy")]
			
			public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
			{
				get
				{
					return this._density;
				}
				set
				{
					// Changes are forwarded through OnPropertyChanged only when the enum value
					// actually differs; PropertyUpdatedOverride then hands them to SetDensity.
					var oldValue = this._density;
					this._density = value;
					if (oldValue != this._density)
					{
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.DensityPropertyName, oldValue, this._density);
					}
				}
			}
		
			/// <summary>
			/// Gets/sets BaseTheme.Default value is "DenaliLight"
			/// </summary>
			[WidgetDefaultString("DenaliLight")]
			
			public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
			{
				get
				{
					return this._baseTheme;
				}
				set
				{
					// A different theme reaches SetTheme through PropertyUpdatedOverride; the
					// inputs and buttons received BaseTheme only once, when InitializeUI built
					// them.
					var oldValue = this._baseTheme;
					this._baseTheme = value;
					if (oldValue != this._baseTheme)
					{
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.BaseThemePropertyName, oldValue, this._baseTheme);
					}
				}
			}
		

			/// <summary>
			/// Gets/sets BackgroundColor.
			/// </summary>
			
			public Brush BackgroundColor
			{
				get
				{
					return this._backgroundColor;
				}
				set
				{
					// Like the other brush properties, a change here leads to UpdateButtonColors
					// through PropertyUpdatedOverride.
					Brush oldValue = this._backgroundColor;
                    this._backgroundColor = value;
					if (oldValue != this._backgroundColor)
                    {
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.BackgroundColorPropertyName, oldValue, this._backgroundColor);
					}
				}
			}
		

			/// <summary>
			/// Gets/sets SelectedColorBorderColor.
			/// </summary>
			
			public Brush SelectedColorBorderColor
			{
				get
				{
					return this._selectedColorBorderColor;
				}
				set
				{
					Brush oldValue = this._selectedColorBorderColor;
                    this._selectedColorBorderColor = value;
					if (oldValue != this._selectedColorBorderColor)
                    {
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.SelectedColorBorderColorPropertyName, oldValue, this._selectedColorBorderColor);
					}
				}
			}
		


			/// <summary>
			/// Gets/sets SelectedFocusDateBackgroundColor.
			/// </summary>
			
			public Brush SelectedFocusDateBackgroundColor
			{
				get
				{
					return this._selectedFocusColorBorderColor;
				}
				set
				{
					// This property reads and writes the selected-focus border brush field and
					// reports its change under SelectedFocusColorBorderColorPropertyName.
					Brush oldValue = this._selectedFocusColorBorderColor;
                    this._selectedFocusColorBorderColor = value;
					if (oldValue != this._selectedFocusColorBorderColor)
                    {
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.SelectedFocusColorBorderColorPropertyName, oldValue, this._selectedFocusColorBorderColor);
					}
				}
			}
		


			/// <summary>
			/// Gets/sets FocusColorBorderColor.
			/// </summary>
			
			public Brush FocusColorBorderColor
			{
				get
				{
					return this._focusColorBorderColor;
				}
				set
				{
					Brush oldValue = this._focusColorBorderColor;
                    this._focusColorBorderColor = value;
					if (oldValue != this._focusColorBorderColor)
                    {
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.FocusColorBorderColorPropertyName, oldValue, this._focusColorBorderColor);
					}
				}
			}
		


			/// <summary>
			/// Gets/sets HoverBackgroundColor.
			/// </summary>
			
			public Brush HoverBackgroundColor
			{
				get
				{
					return this._hoverBackgroundColor;
				}
				set
				{
					Brush oldValue = this._hoverBackgroundColor;
                    this._hoverBackgroundColor = value;
					if (oldValue != this._hoverBackgroundColor)
                    {
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.HoverBackgroundColorPropertyName, oldValue, this._hoverBackgroundColor);
					}
				}
			}
		


			/// <summary>
			/// Gets/sets TextColor.
			/// </summary>
			
			public Brush TextColor
			{
				get
				{
					return this._textColor;
				}
				set
				{
					Brush oldValue = this._textColor;
                    this._textColor = value;
					if (oldValue != this._textColor)
                    {
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.TextColorPropertyName, oldValue, this._textColor);
					}
				}
			}
		

			/// <summary>
			/// Gets/sets TextStyle.
			/// </summary>
			[WidgetFontProperty("", "", DEFAULT_FONT_NAME, 16 , false, false)]
			[WpfSuppressWidgetMember()]
			public Infragistics.FontInfo TextStyle
			{
				get
				{
					return this._textStyle;
				}
				set
				{
					var oldValue = this._textStyle;
					this._textStyle = value;
					if (oldValue != this._textStyle)
					{
						this.OnPropertyChanged(Infragistics.Controls.Inputs.Implementation.ColorEditorPanel.TextStylePropertyName, oldValue, this._textStyle);
					}
				}
			}
		
    // End of public PropertyBag.

		#endregion

    /// <summary>
    /// PropertyChange for settings
    /// </summary>
    /// <param name="propertyName">The name of the property being changed</param>
    protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            // PropertyChanged listeners run before PropertyUpdatedOverride, so for Value they see
            // the new brush before the sliders move and before ValueChanged is raised.
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
        /// <summary>
        /// Dispatches on the property name. Value rebuilds the picker, Density and BaseTheme go to
        /// SetDensity and SetTheme, the color brushes go to UpdateButtonColors, and TextStyle goes
        /// to UpdateStyle; other names are ignored. Subclasses can override it to react to the same
        /// names.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {

            switch (propertyName)
            {
				case ValuePathPropertyName:
{
		

		// Makes the newly assigned value the baseline that Cancel restores.
		this._oldValue = this.Value;
this._setupColor = Value;
// Skips the rebuild when both brushes are non-null and BrushUtil.AreEqual reports them equal.
// Re-assigning the same color as a new brush object then moves no sliders and raises no
// ValueChanged, while a null on either side always takes the rebuild path.
if(oldValue!=null && newValue!=null && Infragistics.BrushUtil.AreEqual((System.Windows.Media.Brush)oldValue,(System.Windows.Media.Brush)newValue))
{
}
else
{
		
		// Moves the sliders to the new color. Once the panel is loaded, this also runs
		// UpdateValue, which replaces _value with the color recomputed from the slider positions
		// and raises ValueChanged for it.
		this.RebuildPicker();
 
		// newBrush is therefore the assigned brush before OnLoaded and the recomputed one after
		// it. Putting the previous brush back in _value first lets OnSelectedValueChanged report
		// it as OldValue instead of reporting the new brush twice.
		var newBrush = this.Value;
		this._value = (System.Windows.Media.Brush)oldValue;
		this.OnSelectedValueChanged(newBrush);
}
break;
}
				case DensityPropertyName:
{
		
SetDensity();
break;
}
				case SelectedColorBorderColorPropertyName:
{
		
this.UpdateButtonColors();
break;
}
				case BackgroundColorPropertyName:
{
		
this.UpdateButtonColors();
break;
}
				case TextColorPropertyName:
{
		
this.UpdateButtonColors();
break;
}
				case FocusColorBorderColorPropertyName:
{
		
this.UpdateButtonColors();
break;
}
				case SelectedFocusColorBorderColorPropertyName:
{
		
this.UpdateButtonColors();
break;
}
				case HoverBackgroundColorPropertyName:
{
		
this.UpdateButtonColors();
break;
}
				case TextStylePropertyName:
{
		
this.UpdateStyle();
break;
}
				case BaseThemePropertyName:
{
		
SetTheme();
break;
}
            }

        }	
/// <summary>
/// Asks the native factory for fifteen components, in the order of the type list, and wires them
/// into the layout in the callback. The callback's args arrive in that same order, so the casts
/// below depend on the type and flavor arrays staying aligned with them; reordering either list
/// makes a cast fail. Until the callback runs, every component field is still null.
/// </summary>
internal void InitializeUI()
{Infragistics.NativeUIComponent.CreateComponents(this.View.GetUIContext(),
            new Infragistics.NativeUIComponentBuiltInType[]{
                                Infragistics.NativeUIComponentBuiltInType.Grid,
                                Infragistics.NativeUIComponentBuiltInType.Grid,
                                Infragistics.NativeUIComponentBuiltInType.Content,
                                Infragistics.NativeUIComponentBuiltInType.Slider,
                                Infragistics.NativeUIComponentBuiltInType.Content,
                                Infragistics.NativeUIComponentBuiltInType.Slider,
                                Infragistics.NativeUIComponentBuiltInType.Content,
                                Infragistics.NativeUIComponentBuiltInType.Slider,
                                Infragistics.NativeUIComponentBuiltInType.Input,
                                Infragistics.NativeUIComponentBuiltInType.Grid,
                                Infragistics.NativeUIComponentBuiltInType.Button,
                                Infragistics.NativeUIComponentBuiltInType.Button,
                                Infragistics.NativeUIComponentBuiltInType.Grid,
                                Infragistics.NativeUIComponentBuiltInType.Input,
                                Infragistics.NativeUIComponentBuiltInType.Grid},
    new Infragistics.NativeUIElementFactoryFlavor[]{
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native,        
    Infragistics.NativeUIElementFactoryFlavor.Native},
            (args) =>
			{									
			// Index map: 0 root grid, 1 swatch holder, 2 and 3 color square holder and its
			// two-axis slider, 4 and 5 transparency map holder and vertical slider, 6 and 7 hue
			// map holder and horizontal slider, 8 and 13 the rgba and hex inputs, 9 their grid, 10
			// and 11 Ok and Cancel, 12 their grid, 14 the swatch.
			Infragistics.NativeUIGrid mainGrid = (Infragistics.NativeUIGrid) args[0]; 
            Infragistics.NativeUIGrid comp1 = (Infragistics.NativeUIGrid) args[1]; 
            Infragistics.NativeUIContent comp11 = (Infragistics.NativeUIContent) args[2]; 
            Infragistics.NativeUISlider comp2 = (Infragistics.NativeUISlider) args[3]; 
            Infragistics.NativeUIContent comp21 = (Infragistics.NativeUIContent) args[4]; 
            Infragistics.NativeUISlider comp3 = (Infragistics.NativeUISlider) args[5]; 
            Infragistics.NativeUIContent comp31 = (Infragistics.NativeUIContent) args[6]; 
            Infragistics.NativeUISlider comp4 = (Infragistics.NativeUISlider) args[7]; 
            Infragistics.NativeUIInput comp41 = (Infragistics.NativeUIInput) args[8]; 
            Infragistics.NativeUIGrid comp42 = (Infragistics.NativeUIGrid) args[9]; 
			Infragistics.NativeUIButton comp421 = (Infragistics.NativeUIButton)args[10]; 
			Infragistics.NativeUIButton comp43 = (Infragistics.NativeUIButton)args[11]; 
			Infragistics.NativeUIGrid comp44 = (Infragistics.NativeUIGrid) args[12]; 
			Infragistics.NativeUIInput comp45 = (Infragistics.NativeUIInput) args[13]; 
			Infragistics.NativeUIGrid comp46 = (Infragistics.NativeUIGrid) args[14]; 
// The color square slider moves on both axes, the hue slider horizontally and the transparency
// slider vertically. Their bar backgrounds are fully transparent, so the bars add no fill over the
// maps drawn in the holders beneath them.
comp2.Orientation = Infragistics.NativeUISliderOrientation.Both;
comp4.Orientation = Infragistics.NativeUISliderOrientation.Horizontal;
comp3.Orientation = Infragistics.NativeUISliderOrientation.Vertical;
comp2.BarBackgroundColor = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
comp4.BarBackgroundColor = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
comp3.BarBackgroundColor = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
// Each slider gets the same margin as the map holder in its cell (for example 0,5,5,0 for both the
// transparency slider and its map), so the track lines up with the drawn map.
comp3.Margin = new System.Windows.Thickness(0,5,5,0);
comp21.Margin = new System.Windows.Thickness(0,5,5,0);
comp421.Label = "Ok";
comp421.BaseTheme = this.BaseTheme;
comp43.Label = "Cancel";
comp43.BaseTheme = this.BaseTheme;
comp4.Margin = new System.Windows.Thickness(5,0,5,2);
comp31.Margin = new System.Windows.Thickness(5,0,5,2);
comp2.Margin = new System.Windows.Thickness(5,5,5,0);
comp11.Margin = new System.Windows.Thickness(5,5,5,0);
// The swatch sits inside its holder grid with its own margins; its red starting background is
// replaced by the first UpdateValue.
comp46.Margin = new System.Windows.Thickness(5,16,0,11);
comp46.BackgroundColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)255, (byte)0, (byte)0);
			// The swatch is the only child of its holder grid, at row 0, column 0.
			comp1.SetRow(comp46, (int)0);
			comp1.SetColumn(comp46, (int)0);		
			comp1.AddChild(comp46);
// Two equal percentage columns split row 2 between the rgba input in column 0 and the hex input in
// column 1.
comp42.AddColumnDefinition(0, Infragistics.NativeUIGridWidthType.Percentage, 1);
comp42.AddColumnDefinition(1, Infragistics.NativeUIGridWidthType.Percentage, 1);
comp42.Margin = new System.Windows.Thickness(5,2,5,2);
			comp42.SetColumn(comp41, (int)0);		
comp41.Margin = new System.Windows.Thickness(0,0,2,0);
comp41.DesiredDisplayType = Infragistics.NativeUIInputDisplayType.FilledSingleLine;
// Density and BaseTheme are copied to the inputs and buttons here, at build time.
comp41.DesiredDisplayDensity = this.Density;
comp41.BaseTheme = this.BaseTheme;
comp41.Label = "rgba";
comp45.Margin = new System.Windows.Thickness(0,0,2,0);
comp45.DesiredDisplayType = Infragistics.NativeUIInputDisplayType.FilledSingleLine;
comp45.DesiredDisplayDensity = this.Density;
comp45.BaseTheme = this.BaseTheme;
comp45.Label = "hex";
			comp42.SetColumn(comp45, (int)1);
			comp42.AddChild(comp41);
			comp42.AddChild(comp45);
comp421.Margin = new System.Windows.Thickness(5,2,5,2);
comp43.Margin = new System.Windows.Thickness(5,2,5,2);
comp421.DesiredDisplayDensity = this.Density;
comp43.DesiredDisplayDensity = this.Density;
// Ok confirms the current color and Cancel restores _oldValue; both then raise Closed.
comp421.Clicked = new Infragistics.NativeUIButtonClickedEventHandler(this.okButton_clicked);
comp43.Clicked = new Infragistics.NativeUIButtonClickedEventHandler(this.resetButton_clicked);
			// Main layout: row 0 is 175 tall and holds the swatch (90 wide), the color square (175
			// wide) and the transparency bar (25 wide). Rows 1 to 3 size to their content and span
			// all three columns, holding the hue bar, the text inputs and the buttons.
			mainGrid.AddRowDefinition(0, Infragistics.NativeUIGridHeightType.Fixed, 175d);			
			mainGrid.AddRowDefinition(1, Infragistics.NativeUIGridHeightType.Auto, 0);			
			mainGrid.AddRowDefinition(2, Infragistics.NativeUIGridHeightType.Auto, 0);			
			mainGrid.AddRowDefinition(3, Infragistics.NativeUIGridHeightType.Auto, 0);			
			mainGrid.AddColumnDefinition(0, Infragistics.NativeUIGridWidthType.Fixed, 90d);			
			mainGrid.AddColumnDefinition(1, Infragistics.NativeUIGridWidthType.Fixed, 175d);			
			mainGrid.AddColumnDefinition(2, Infragistics.NativeUIGridWidthType.Fixed, 25d);			
			mainGrid.SetRow(comp1, (int)0);			
			mainGrid.SetColumn(comp1, (int)0);		
			// The color square holder and its slider share cell (0,1); the transparency holder and
			// its slider share cell (0,2).
			mainGrid.SetRow(comp11, (int)0);			
			mainGrid.SetColumn(comp11, (int)1);		
			mainGrid.SetRow(comp2, (int)0);			
			mainGrid.SetColumn(comp2, (int)1);		
			mainGrid.SetRow(comp21, (int)0);			
			mainGrid.SetColumn(comp21, (int)2);		
			mainGrid.SetRow(comp3, (int)0);			
			mainGrid.SetColumn(comp3, (int)2);		
			mainGrid.SetRow(comp31, (int)1);			
			mainGrid.SetColumn(comp31, (int)0);		
			mainGrid.SetColumnSpan(comp31, 3);		
			mainGrid.SetRow(comp4, (int)1);			
			mainGrid.SetColumn(comp4, (int)0);		
			mainGrid.SetColumnSpan(comp4, 3);		
			mainGrid.SetRow(comp42, (int)2);			
			mainGrid.SetColumn(comp42, (int)0);		
			mainGrid.SetColumnSpan(comp42, 3);		
			mainGrid.SetRow(comp44, (int)3);			
			mainGrid.SetColumn(comp44, (int)0);		
			mainGrid.SetColumnSpan(comp44, 3);		
			comp44.AddColumnDefinition(0, Infragistics.NativeUIGridWidthType.Percentage, 1);			
			comp44.AddColumnDefinition(1, Infragistics.NativeUIGridWidthType.Percentage, 1);			
			comp44.SetColumn(comp421, (int)0);		
			comp44.SetColumn(comp43, (int)1);		
			// Ok goes in the left half of the button row and Cancel in the right half.
			comp44.AddChild(comp421);
			comp44.AddChild(comp43);
			mainGrid.AddChild(comp1);
			mainGrid.AddChild(comp11);
			mainGrid.AddChild(comp2);
			mainGrid.AddChild(comp21);
			mainGrid.AddChild(comp3);
			mainGrid.AddChild(comp31);
			mainGrid.AddChild(comp4);
			mainGrid.AddChild(comp42);
			mainGrid.AddChild(comp44);
            // The root grid is handed to the view first. The references kept below are what
            // UpdateValue, RebuildPicker and the Fill methods read.
            this.View.AttachMainGrid(mainGrid);
this._mainGrid = mainGrid;
// The root grid is made focusable so that Focus can move keyboard focus to it.
this._mainGrid.IsFocusable = true;
this._hueSlider = comp4;
this._transparencySlider = comp3;
this._transparencyMapHolder = comp21;
this._imageMapSlider = comp2;
this._selectedColorSwatch = comp46;
this._rgbaText = comp41;
this._hexText = comp45;
// Hue runs from 0 to 360, while transparency and both axes of the color square run from 0 to 1;
// these are the values UpdateValue feeds to ColorUtil.FromAHSL.
this._hueSlider.Min = 0;
this._hueSlider.Max = 360;
this._hueSlider.ThumbOutlineColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)255, (byte)255, (byte)255);
this._hueSlider.ThumbRidgesColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)255, (byte)255, (byte)255);
this._transparencySlider.Min = 0;
this._transparencySlider.Max = 1;
this._imageMapSlider.ThumbOutlineColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)155, (byte)155, (byte)155);
this._imageMapSlider.ThumbRidgesColor = Infragistics.BrushUtil.FromArgb((byte)255, (byte)255, (byte)255, (byte)255);
this._imageMapSlider.Min = 0;
this._imageMapSlider.Max = 1;
this._imageMapSlider.YMin = 0;
this._imageMapSlider.YMax = 1;
// Each slider routes both its live ValueChanging and its final ValueChanged to the same handler,
// so the color is recomputed on every drag step as well as on release.
this._hueSlider.ValueChanging = new Infragistics.NativeUISliderValueChangedEventHandler(this._hueSliderValueChanging);
this._hueSlider.ValueChanged = new Infragistics.NativeUISliderValueChangedEventHandler(this._hueSliderValueChanging);
this._transparencySlider.ValueChanging = new Infragistics.NativeUISliderValueChangedEventHandler(this._transparencySliderValueChanging);
this._transparencySlider.ValueChanged = new Infragistics.NativeUISliderValueChangedEventHandler(this._transparencySliderValueChanging);
this._imageMapSlider.ValueChanging = new Infragistics.NativeUISliderValueChangedEventHandler(this._imageMapSliderValueChanging);
this._imageMapSlider.ValueChanged = new Infragistics.NativeUISliderValueChangedEventHandler(this._imageMapSliderValueChanging);
this._imageMapHolder = comp11;
this._hueMapHolder = comp31;
this._selectedColorSwatchHolder = comp1;				
			});
}

private static readonly string ArrowBackSvgPath = "M15.41 16.59L10.83 12l4.58-4.59L14 6l-6 6 6 6 1.41-1.41z";
private static readonly string ArrowForwardSvgPath = "M8.59 16.59L13.17 12 8.59 7.41 10 6l6 6-6 6-1.41-1.41z";

/// <summary>
/// Assigning _oldValue through Value rebuilds the picker to the baseline color and raises
/// ValueChanged when the colors differ, all before Closed fires.
/// </summary>
private void resetButton_clicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            this.Value = this._oldValue;
            this.OnClose();
        }
/// <summary>
/// Makes the current color the new Cancel baseline, raises ValueChanged directly without going
/// through the Value setter, and then raises Closed.
/// </summary>
private void okButton_clicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            this._oldValue = this.Value;
            if(this.ValueChanged != null)
            {
                this.ValueChanged(this, new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs() { OldValue = this._oldValue, NewValue = this.Value });
            }
            this.OnClose();
        }
/// <summary>
/// Slider handler that ignores its arguments and recomputes the color from all three sliders.
/// </summary>
private void _imageMapSliderValueChanging(object sender, NativeUISliderValueChangedEventArgs args)
        {
            this.UpdateValue();
        }
private void _transparencySliderValueChanging(object sender, NativeUISliderValueChangedEventArgs args)
        {
            this.UpdateValue();
        }
 /// <summary>
 /// Recomputes the color from all three sliders and pushes it everywhere. Hue comes from the hue
 /// slider (0 to 360), saturation from the square's X, luminosity from 1 minus its Y, and alpha
 /// from 1 minus the transparency slider, so a transparency slider at 0 gives an opaque color. It
 /// then colors the thumbs and swatch, asks the view to redraw the maps, writes both text boxes and
 /// raises ValueChanged.
 /// </summary>
 private void UpdateValue()
        {
            // Returns while RebuildPicker is positioning sliders, so any slider events raised by
            // that positioning do not compute colors from half-set values.
            if (this._duringUpdate) return;
            // If the sliders are not built yet, these defaults survive, no text is written, and
            // ValueChanged is raised with fully transparent black.
            System.Windows.Media.Color resultColor = System.Windows.Media.Color.FromArgb(0, 0, 0, 0);
            System.Windows.Media.Color hueColor = System.Windows.Media.Color.FromArgb(255, 255, 0, 0);

            // _hueSlider is assigned together with the other sliders, the swatch and both inputs
            // in InitializeUI, so checking it alone covers them.
            if (this._hueSlider != null)
            {

                double hue = this._hueSlider.Value;
                double saturation = this._imageMapSlider.Value;
                double luminosity = 1 - this._imageMapSlider.YValue;
                double alpha = 1 - this._transparencySlider.Value;
                // The hue thumb shows the pure hue at full saturation and half luminosity,
                // whatever the square and transparency positions are.
                hueColor = Infragistics.ColorUtil.FromAHSL(1, hue, 1, 0.5);
                resultColor = Infragistics.ColorUtil.FromAHSL(alpha, hue, saturation, luminosity);
                // The square's thumb and the swatch show the full result color, including its
                // alpha.
                this._hueSlider.ThumbBackgroundColor = Infragistics.BrushUtil.FromArgb(hueColor.A, hueColor.R, hueColor.G, hueColor.B);
                this._imageMapSlider.ThumbBackgroundColor = Infragistics.BrushUtil.FromArgb(resultColor.A, resultColor.R, resultColor.G, resultColor.B);
                this._selectedColorSwatch.BackgroundColor = Infragistics.BrushUtil.FromArgb(resultColor.A, resultColor.R, resultColor.G, resultColor.B);
                // The square depends only on hue, and the transparency bar on hue, saturation and
                // luminosity, so the view refreshes these maps on every slider move.
                this.View.UpdateImageMap(this._hueSlider.Value);
                this.View.UpdateTransparencyFabric(0);
                this.View.UpdateTransparencyMap(this._hueSlider.Value, this._imageMapSlider.Value, 1 - this._imageMapSlider.YValue);
            }
            if (this._rgbaText != null)
            {
                // Alpha is written as a fraction rounded to three decimals. A = 128 gives 128 /
                // 255 = 0.50196, which times 1000 rounds to 502, so opaque-free red reads 255, 0,
                // 0, 0.502.
                string rgbaText = "" + resultColor.R + ", " + resultColor.G + ", " + resultColor.B + ", " + Math.Round(((resultColor.A / 255.0) * 1000)) / 1000;
                this._rgbaText.Value =   rgbaText;
            }
            if (this._hexText != null)
            {
                string hexText = "" + Infragistics.ColorUtil.ColorToString(resultColor, false);
                this._hexText.Value = hexText;
            }
            // ValueChanged is raised here without comparing against the previous color.
            this.OnSelectedValueChanged(Infragistics.BrushUtil.FromArgb(resultColor.A, resultColor.R, resultColor.G, resultColor.B));
        }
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
/// Requires InitializeUI to have run, because _mainGrid is null before that.
/// </summary>
internal void Focus()
        {
            this._mainGrid.Focus();
        }
        /// <summary>
        /// Called when the widget is "reattached" to the UI tree. Typically invoked as a result of a 
        /// visualization being binojectd to a specific data item, allowing for the cheaper activation
        /// of the UI comonents
        /// </summary>
        [DontObfuscate()]
        [SuppressWidgetMember()]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }
        /// <summary>
        /// Called when the widget is "detached" from the UI tree. Typically invoked as a result of a 
        /// the DataSource of an association being unhooked from the actual data item, allowing the deactivation
        /// of the UI Widget.
        /// </summary>
        [DontObfuscate()]
        [SuppressWidgetMember()]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }
private void SetTheme()
        {
        }        
private void SetDensity()
        {
        }
/// <summary>
/// Assigns fully transparent black through the Value setter, so the usual change handling, picker
/// rebuild and ValueChanged follow when the color differs.
/// </summary>
internal void ClearValue()
        {
            this.Value = Infragistics.BrushUtil.FromArgb((byte)0, (byte)0, (byte)0, (byte)0);
        }
/// <summary>
/// Color of Value when ColorUtil.ExtractColor can obtain one (Item1 true); otherwise opaque blue,
/// the same color as the initial Value. RebuildPicker reads it, so a brush with no extractable
/// color moves the sliders to blue.
/// </summary>
internal System.Windows.Media.Color CurrentColor
        {
            get
            {
                System.Tuple<bool, System.Windows.Media.Color> extractedColor = Infragistics.ColorUtil.ExtractColor(this.Value as System.Windows.Media.Brush);
                if (extractedColor.Item1)
                    return extractedColor.Item2;
                return System.Windows.Media.Color.FromArgb(255, 0, 0, 255);
            }
        }
private void RebuildPicker()
        {
            // The result is read by index as alpha [0], hue [1], saturation [2] and luminosity
            // [3]; a hue of -1 is mapped to 0 before it reaches the slider.
            double[] ahslComponents = Infragistics.ColorUtil.GetAHSL(this.CurrentColor);
            // The flag brackets all four slider writes, so UpdateValue stays inactive until every
            // slider has its new position.
            this._duringUpdate = true;            
            this._hueSlider.Value = ahslComponents[1] == -1 ? 0 : ahslComponents[1];
            // Transparency and the square's Y axis are stored inverted, mirroring UpdateValue:
            // alpha 1 puts the transparency slider at 0, and luminosity 0.75 puts Y at 0.25.
            this._transparencySlider.Value = 1 - ahslComponents[0];
            this._imageMapSlider.Value = ahslComponents[2];
            this._imageMapSlider.YValue = 1 - ahslComponents[3];            
            this._duringUpdate = false;
            // Before OnLoaded only the sliders move; after it, the color, maps and text are
            // recomputed and ValueChanged is raised.
            if (this._attached)
                this.UpdateValue();
        }
private void UpdateText()
        {
            
        }		
internal void Reset()
        {
        }
/// <summary>
/// Marks the panel as attached and has the view create the four drawn maps inside their holders,
/// which InitializeUI must already have assigned. The maps exist before RebuildPicker and
/// UpdateValue run, since UpdateValue asks the view to refresh them. RebuildPicker already ends
/// with an UpdateValue because _attached is now true, so UpdateValue runs twice here.
/// </summary>
internal void OnLoaded()
        {
            this._attached = true;
            this.View.CreateImageMap(this._imageMapHolder);
            this.View.CreateHueMap(this._hueMapHolder);
            this.View.CreateTransparencyFabric(this._selectedColorSwatchHolder);
            this.View.CreateTransparencyMap(this._transparencyMapHolder);            
             
            this.RebuildPicker();
            this.UpdateValue();
        }
/// <summary>
/// Paints the saturation/luminosity square for the current hue into pixels, row by row at index row
/// * pixelWidth + col, so the array must hold at least pixelWidth * pixelHeight entries. Saturation
/// grows from left to right and luminosity falls from top to bottom. Because col / pixelWidth stays
/// below 1, the right edge never quite reaches full saturation, and the top row has luminosity 1,
/// which is white.
/// </summary>
internal void FillImageMapPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {

            double hue = this._hueSlider.Value;
            double alpha = 1;
            int alphaByte = 255;
            // y and x below are fractions of the bitmap size, in the range [0, 1).
            for (int row = 0; row < pixelHeight; row++)
            {
                double y = ((double)row) / pixelHeight;

                for (int col = 0; col < pixelWidth; col++)
                {
                    double x = ((double)col) / pixelWidth;
                    double saturation = x;
                    double luminosity = 1 - y;
                    double r;
                    double g;
                    double b;
                    // Zero saturation, which only the left column has, is grey at the row's
                    // luminosity.
                    if (saturation == 0)
                    {
                        r = luminosity;
                        g = luminosity;
                        b = luminosity;
                    }
                    else
                    {
                        // HSL to RGB: temp2 and temp1 are the upper and lower channel levels, and
                        // each channel samples a piecewise ramp at hue/360, shifted by +1/3 for
                        // red, 0 for green and -1/3 for blue. For hue 0, saturation 0.5 and
                        // luminosity 0.25, temp2 = 0.375 and temp1 = 0.125. Red at 1/3 takes
                        // temp2; green at 0 takes temp1; blue wraps from -1/3 to 2/3 and takes
                        // temp1. After scaling and truncation the result is 95, 31, 31.
                        double temp2 = luminosity < 0.5 ? luminosity * (1d + saturation) : luminosity + saturation - (luminosity * saturation);
                        double temp1 = 2d * luminosity - temp2;
                        double t3 = hue / 360;
                        double tC = t3 + 1.0 / 3.0;
                        // Wraps the shifted position back into 0 to 1, so -1/3 becomes 2/3.
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);                        
                        if (tC < 1.0 / 6.0) r = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) r = temp2;
                        else if (tC < 2.0 / 3.0) r = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else r = temp1;
                        tC = t3;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) g = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) g = temp2;
                        else if (tC < 2.0 / 3.0) g = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else g = temp1;
                        tC = t3 - 1.0 / 3.0;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) b = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) b = temp2;
                        else if (tC < 2.0 / 3.0) b = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else b = temp1;
                    }
                    // Channels are scaled to 0 to 255 and truncated by the int casts; alpha stays
                    // 1, so the multiplication leaves them unchanged.
                    r *= 255;
                    g *= 255;
                    b *= 255;
                    int resultR = (int)(r * alpha);
                    int resultG = (int)(g * alpha);
                    int resultB = (int)(b * alpha);

                    // Packs fully opaque ARGB into one int, with alpha in the top byte, then red,
                    // green and blue; the alpha shift sets the sign bit, so the stored int is
                    // negative.
                    int result = alphaByte << 24 | resultR << 16 | resultG << 8 | resultB;
                    pixels[row * pixelWidth + col] = result;
                }
            }

        }
/// <summary>
/// Paints the hue bar. Hue runs from 0 at the left to just under 360 at the right, at full
/// saturation and half luminosity, and is the same for every row. At x = 1/3 the hue is 120, temp2
/// = 1 and temp1 = 0. Red samples 2/3 and gets 0, green samples 1/3 and gets 1, and blue samples 0
/// and gets 0, which gives pure green.
/// </summary>
internal void FillHueMapPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {            
            double alpha = 1;
            int alphaByte = 255;
            for (int row = 0; row < pixelHeight; row++)
            {
                double y = ((double)row) / pixelHeight;

                for (int col = 0; col < pixelWidth; col++)
                {
                    double x = ((double)col) / pixelWidth;
                    double saturation = 1;
                    double luminosity = 0.5;
                    double hue = 360 * x;

                    double r;
                    double g;
                    double b;
                    // Saturation is fixed at 1 here, so only the else branch runs.
                    if (saturation == 0)
                    {
                        r = luminosity;
                        g = luminosity;
                        b = luminosity;
                    }
                    else
                    {
                        double temp2 = luminosity < 0.5 ? luminosity * (1d + saturation) : luminosity + saturation - (luminosity * saturation);
                        double temp1 = 2d * luminosity - temp2;
                        double t3 = hue / 360;
                        double tC = t3 + 1.0 / 3.0;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) r = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) r = temp2;
                        else if (tC < 2.0 / 3.0) r = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else r = temp1;
                        tC = t3;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) g = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) g = temp2;
                        else if (tC < 2.0 / 3.0) g = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else g = temp1;
                        tC = t3 - 1.0 / 3.0;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) b = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) b = temp2;
                        else if (tC < 2.0 / 3.0) b = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else b = temp1;
                    }
                    r *= 255;
                    g *= 255;
                    b *= 255;
                    int resultR = (int)(r * alpha);
                    int resultG = (int)(g * alpha);
                    int resultB = (int)(b * alpha);

                    int result = alphaByte << 24 | resultR << 16 | resultG << 8 | resultB;
                    pixels[row * pixelWidth + col] = result;
                }
            }
        }
/// <summary>
/// Returns 0 before InitializeUI has assigned the hue slider.
/// </summary>
internal double GetCurrentHueValue()
        {
            if (this._hueSlider != null)
            {
                return this._hueSlider.Value;                

            }
            return 0;
        }
/// <summary>
/// Paints a checkerboard of 10 by 10 squares alternating grey 100 and white 255; OnLoaded has the
/// view draw it in the swatch holder. A square is grey when col / 10 + row / 10 is even, so pixel
/// (0, 0) is grey, (10, 0) is white and (10, 10) is grey again.
/// </summary>
internal void FillTransparencyFabricPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {

            double hue = this._hueSlider.Value;            
            int alphaByte = 255;            

            for (int row = 0; row < pixelHeight; row++)
            {
                double y = ((double)row) / pixelHeight;

                for (int col = 0; col < pixelWidth; col++)
                {
                    double x = ((double)col) / pixelWidth;                    

                    bool isEvenCheckerX = (col / 10 + row / 10) % 2 == 0;
                    double r = 100;
                    double g = 100;
                    double b = 100;
                    if (!isEvenCheckerX)
                    {
                        r = 255;
                        g = 255;
                        b = 255;
                    }
                    int resultR = (int)r;
                    int resultG = (int)g;
                    int resultB = (int)b;
                    if (resultR > 255) resultR = 255;
                    if (resultG > 255) resultG = 255;
                    if (resultB > 255) resultB = 255;

                    int result = ((int)alphaByte) << 24 | resultR << 16 | resultG << 8 | resultB;
                    pixels[row * pixelWidth + col] = result;
                }
            }
        }
/// <summary>
/// Paints the transparency bar. The current hue, saturation and luminosity color is blended over
/// the same 10-pixel checkerboard, with opacity 1 at the top row falling towards 0 at the bottom.
/// Pure red on the middle row over a grey square has opacity 0.5, so red = 255 * 0.5 + 100 * 0.5 =
/// 177.5, truncated to 177, while green and blue become 50.
/// </summary>
internal void FillTransparencySliderPixels(int[] pixels, int pixelWidth, int pixelHeight)
        {
            double hue = this._hueSlider.Value;
            double alpha = 1;
            int alphaByte = 255;
            double luminosity = 1 - this._imageMapSlider.YValue;
            double saturation = this._imageMapSlider.Value;
            for (int row = 0; row < pixelHeight; row++)
            {
                double y = ((double)row) / pixelHeight;

                for (int col = 0; col < pixelWidth; col++)
                {
                    double x = ((double)col) / pixelWidth;                    
                    double r;
                    double g;
                    double b;
                    // The color does not depend on the pixel, so the same HSL conversion is
                    // repeated for every pixel, and only the blend factor and checker color vary.
                    if (saturation == 0)
                    {
                        r = luminosity;
                        g = luminosity;
                        b = luminosity;
                    }
                    else
                    {
                        double temp2 = luminosity < 0.5 ? luminosity * (1d + saturation) : luminosity + saturation - (luminosity * saturation);
                        double temp1 = 2d * luminosity - temp2;
                        double t3 = hue / 360;
                        double tC = t3 + 1.0 / 3.0;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) r = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) r = temp2;
                        else if (tC < 2.0 / 3.0) r = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else r = temp1;
                        tC = t3;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) g = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) g = temp2;
                        else if (tC < 2.0 / 3.0) g = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else g = temp1;
                        tC = t3 - 1.0 / 3.0;
                        tC = tC < 0 ? tC + 1.0 : ((tC > 1) ? tC - 1.0 : tC);
                        if (tC < 1.0 / 6.0) b = temp1 + (temp2 - temp1) * 6.0f * tC;
                        else if (tC < 1.0 / 2.0) b = temp2;
                        else if (tC < 2.0 / 3.0) b = temp1 + (temp2 - temp1) * 6.0f * (2.0f / 3.0 - tC);
                        else b = temp1;
                    }
                    r *= 255;
                    g *= 255;
                    b *= 255;
                    // curAlpha = 1 - row / pixelHeight, so the top row is entirely the color and
                    // the bottom row is almost entirely background.
                    double curAlpha = (alpha * (1 - y));
                    // Same 10-pixel checker rule as FillTransparencyFabricPixels.
                    bool isEvenCheckerX = (col / 10 + row / 10) % 2 == 0;                    
                    double backgroundR = 100;
                    double backgroundG = 100;
                    double backgroundB = 100;
                    if (!isEvenCheckerX)
                    {
                        backgroundR = 255;
                        backgroundG = 255;
                        backgroundB = 255;
                    }
                    int resultR = (int)(r * curAlpha + backgroundR * (1 - curAlpha));
                    int resultG = (int)(g * curAlpha + backgroundG * (1 - curAlpha));
                    int resultB = (int)(b * curAlpha + backgroundB * (1 - curAlpha));
                    // Caps each channel at 255 after truncation.
                    if (resultR > 255) resultR = 255;
                    if (resultG > 255) resultG = 255;
                    if (resultB > 255) resultB = 255;

                    int result = alphaByte << 24 | resultR << 16 | resultG << 8 | resultB;
                    pixels[row * pixelWidth + col] = result;
                }
            }


        }

#endregion 
    }
}
