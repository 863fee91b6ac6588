/*
 * Declares the string keys and property names for a button's theme resources and styling options,
 * the private fields that hold the styled values, and the step that builds the XamButton object
 * wrapped around this instance. Colors are held as Brush fields. Display style, density, base
 * theme, elevation mode and text style each use their own type, and the on/off options are plain
 * bools. The Raised, Flat, Outlined, Fab and Icon groups repeat one set of entries beside an
 * unprefixed general set: background, border, text, hover, focus, disabled and ripple. The wrapper
 * is reached through IWidgetInternalObject.ExternalObject, which returns the stored ExternalObject
 * field or, when that is null, builds a new one with CreateExternalObject.
 */
using Infragistics.Controls.Theming.Implementation;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs.Implementation
{
	[WpfWidget("XamButton")]
	[UwpWidget("XamButton")]
	[Widget("Button")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper]
	[TSWidget("XButton")]
	[TSClientName("XButton", AllowObfuscation = true)]
	[JsonAPIWidget("Button")]
	[MainWidget("Button")]
	[BlazorIgnore]
    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
    {
		/// <summary>
		/// Holds the XamButton wrapper for this instance once one has been stored. It may be null;
		/// the interface getter at the end of the class handles that case by calling
		/// CreateExternalObject. Nothing in this declaration assigns it.
		/// </summary>
		internal XamButton ExternalObject;

		#region ThemeResourceProperties

		/// <summary>
		/// Theme resource keys. Anything that compares or looks up these keys sees only the string
		/// value, not the constant's identifier. Renaming a constant is therefore harmless to such
		/// lookups, but editing its text changes which theme entry matches. The three shadow color
		/// keys and ElevationMode form the first group.
		/// </summary>
		internal const string ThemeUmbraShadowColorKey = "UmbraShadowColor";
		internal const string ThemePenumbraShadowColorKey = "PenumbraShadowColor";
		internal const string ThemeAmbientShadowColorKey = "AmbientShadowColor";
		internal const string ThemeElevationModeKey = "ElevationMode";

		/// <summary>
		/// Keys for the disabled state: background, border and text colors plus an elevation, kept
		/// apart from the resting, hover and focus keys below.
		/// </summary>
		internal const string ThemeDisabledBackgroundColorKey = "DisabledBackgroundColor";
		internal const string ThemeDisabledBorderColorKey = "DisabledBorderColor";
		internal const string ThemeDisabledTextColorKey = "DisabledTextColor";
		internal const string ThemeDisabledElevationKey = "DisabledElevation";

		/// <summary>
		/// Elevation keys for the resting, hover and focus states, followed by the border, ripple,
		/// corner radius and border width keys.
		/// </summary>
		internal const string ThemeRestingElevationKey = "RestingElevation";
		internal const string ThemeHoverElevationKey = "HoverElevation";
		internal const string ThemeFocusElevationKey = "FocusElevation";
		internal const string ThemeBorderColorKey = "BorderColor";
		internal const string ThemeRippleColorKey = "RippleColor";
		internal const string ThemeCornerRadiusKey = "CornerRadius";
		internal const string ThemeBorderWidthKey = "BorderWidth";

		/// <summary>
		/// Color keys for the normal, hover, focus and selected states, then the sizing keys.
		/// </summary>
		internal const string ThemeBackgroundColorKey = "BackgroundColor";
		internal const string ThemeTextColorKey = "TextColor";
		internal const string ThemeHoverTextColorKey = "HoverTextColor";
		internal const string ThemeHoverBackgroundColorKey = "HoverBackgroundColor";
		internal const string ThemeFocusBackgroundColorKey = "FocusBackgroundColor";
		internal const string ThemeFocusTextColorKey = "FocusTextColor";
		internal const string ThemeSelectedBackgroundColorKey = "SelectedBackgroundColor";
		internal const string ThemeSelectedTextColorKey = "SelectedTextColor";
		/// <summary>
		/// The text puts Hover before Selected, while the constant's name puts Selected first.
		/// Anything matching these two keys by text must use the Hover-first spelling shown in the
		/// string.
		/// </summary>
		internal const string ThemeSelectedHoverBackgroundColorKey = "HoverSelectedBackgroundColor";
		internal const string ThemeSelectedHoverTextColorKey = "HoverSelectedTextColor";
		/// <summary>
		/// The theme sizing keys read MinimumWidth and MinimumHeight, while the property names
		/// declared below read MinWidth and MinHeight. A theme key and a property name are
		/// therefore not interchangeable for sizing.
		/// </summary>
		internal const string ThemeMinimumWidthKey = "MinimumWidth";
		internal const string ThemeMinimumHeightKey = "MinimumHeight";
		internal const string ThemeWidthKey = "Width";
		internal const string ThemeHeightKey = "Height";


		#endregion // ThemeResourceProperties

		#region ButtonDisplayType
		/// <summary>
		/// InitialDisplayStyle is Raised, but this declaration does not assign it to _displayType.
		/// That field starts at the enum's default value until some assignment runs.
		/// </summary>
		internal const ButtonDisplayStyle InitialDisplayStyle = ButtonDisplayStyle.Raised;

		/// <summary>
		/// Property names for the minimum size. Neither has a backing field declared beside it.
		/// </summary>
		internal const string MinWidthPropertyName = "MinWidth";

		internal const string MinHeightPropertyName = "MinHeight";

		/// <summary>
		/// _displayType is the field paired by name with DisplayTypePropertyName and holds a
		/// ButtonDisplayStyle value.
		/// </summary>
		internal const string DisplayTypePropertyName = "DisplayType";
		private ButtonDisplayStyle _displayType;
		#endregion

		#region DensityProperty
		/// <summary>
		/// _density holds a ControlDisplayDensity and starts at that enum's default value, as no
		/// initializer is given.
		/// </summary>
		internal const string DensityPropertyName = "Density";
		private ControlDisplayDensity _density;
		#endregion

		#region BaseThemeProperty
		/// <summary>
		/// _baseTheme holds a BaseControlTheme. Like _density, it has no initializer and starts at
		/// its type's default.
		/// </summary>
		internal const string BaseThemePropertyName = "BaseTheme";
		private BaseControlTheme _baseTheme;
		#endregion

		#region Read Only Properties

		#region ActualDensity
		/// <summary>
		/// The Actual* regions declare only name strings, with no backing field inside them. None
		/// of these names shares its text with a theme key above, because each carries the Actual
		/// prefix.
		/// </summary>
		internal const string ActualDensityPropertyName = "ActualDensity";
		#endregion

		#region ActualBorderColor
		/// <summary>
		/// Names for the resolved border color and the three shadow colors, each matching a theme
		/// key but with the Actual prefix added.
		/// </summary>
		internal const string ActualBorderColorPropertyName = "ActualBorderColor";
		#endregion

		#region ActualUmbraShadowColor
		internal const string ActualUmbraShadowColorPropertyName = "ActualUmbraShadowColor";
		#endregion

		#region ActualPenumbraShadowColor
		internal const string ActualPenumbraShadowColorPropertyName = "ActualPenumbraShadowColor";
		#endregion

		#region ActualAmbientShadowColor
		internal const string ActualAmbientShadowColorPropertyName = "ActualAmbientShadowColor";
		#endregion

		#region ActualRestingElevation
		/// <summary>
		/// Resolved elevation names for the resting, focus and hover states. Each has a theme key
		/// counterpart without the prefix.
		/// </summary>
		internal const string ActualRestingElevationPropertyName = "ActualRestingElevation";
		#endregion

		#region ActualFocusElevation
		internal const string ActualFocusElevationPropertyName = "ActualFocusElevation";
		#endregion

		#region ActualHoverElevation
		internal const string ActualHoverElevationPropertyName = "ActualHoverElevation";
		#endregion

		#region ActualRippleColor
		/// <summary>
		/// Names for the resolved ripple color and corner radius. As with the other Actual entries,
		/// no field is declared here to store them.
		/// </summary>
		internal const string ActualRippleColorPropertyName = "ActualRippleColor";
		#endregion

		#region ActualCornerRadius
		internal const string ActualCornerRadiusPropertyName = "ActualCornerRadius";
		#endregion

		#region ActualBackgroundColor
		/// <summary>
		/// Resolved background and disabled-state names follow, mirroring the Disabled* theme keys
		/// one to one.
		/// </summary>
		internal const string ActualBackgroundColorPropertyName = "ActualBackgroundColor";
		#endregion

		#region ActualDisabledBackgroundColor
		internal const string ActualDisabledBackgroundColorPropertyName = "ActualDisabledBackgroundColor";
		#endregion

		#region ActualDisabledBorderColor
		internal const string ActualDisabledBorderColorPropertyName = "ActualDisabledBorderColor";
		#endregion

		#region ActualDisabledTextColor
		internal const string ActualDisabledTextColorPropertyName = "ActualDisabledTextColor";
		#endregion

		#region ActualDisabledElevation
		internal const string ActualDisabledElevationPropertyName = "ActualDisabledElevation";
		#endregion

		#region ActualElevationMode
		/// <summary>
		/// Name for the resolved elevation mode. Its unprefixed counterpart, ElevationMode, is both
		/// a theme key and a property name.
		/// </summary>
		internal const string ActualElevationModePropertyName = "ActualElevationMode";
		#endregion

		#region ActualTextColor
		/// <summary>
		/// Resolved text, hover and focus names, then the resolved border width, which closes the
		/// read-only block.
		/// </summary>
		internal const string ActualTextColorPropertyName = "ActualTextColor";
		#endregion

		#region ActualHoverTextColor
		internal const string ActualHoverTextColorPropertyName = "ActualHoverTextColor";
		#endregion

		#region ActualFocusBackgroundColor
		internal const string ActualFocusBackgroundColorPropertyName = "ActualFocusBackgroundColor";
		#endregion

		#region ActualFocusTextColor
		internal const string ActualFocusTextColorPropertyName = "ActualFocusTextColor";
		#endregion

		#region ActualHoverBackgroundColor
		internal const string ActualHoverBackgroundColorPropertyName = "ActualHoverBackgroundColor";
		#endregion

		#region ActualBorderWidth
		internal const string ActualBorderWidthPropertyName = "ActualBorderWidth";
		#endregion

		#endregion // Read Only properties

		#region RaisedBackgroundColor
		/// <summary>
		/// Raised* names and fields begin here. Color entries get a Brush field, while the
		/// elevation, border width and corner radius entries have only a name constant in this
		/// declaration.
		/// </summary>
		internal const string RaisedBackgroundColorPropertyName = "RaisedBackgroundColor";
		/// <summary>
		/// None of the Brush fields in this class has an initializer, so each starts as null.
		/// </summary>
		private Brush _raisedBackgroundColor;
		#endregion // RaisedBackgroundColor

		#region RaisedDisabledBackgroundColor
		internal const string RaisedDisabledBackgroundColorPropertyName = "RaisedDisabledBackgroundColor";
		private Brush _raisedDisabledBackgroundColor;
		#endregion // RaisedDisabledBackgroundColor

		#region RaisedDisabledBorderColor
		internal const string RaisedDisabledBorderColorPropertyName = "RaisedDisabledBorderColor";
		private Brush _raisedDisabledBorderColor;
		#endregion // RaisedDisabledBorderColor

		#region RaisedDisabledTextColor
		internal const string RaisedDisabledTextColorPropertyName = "RaisedDisabledTextColor";
		private Brush _raisedDisabledTextColor;
		#endregion // RaisedDisabledTextColor

		#region RaisedDisabledElevation
		/// <summary>
		/// Elevation entry with a name only; no field of any type is declared for it here.
		/// </summary>
		internal const string RaisedDisabledElevationPropertyName = "RaisedDisabledElevation";
		#endregion // RaisedDisabledElevation

		#region RaisedHoverBackgroundColor
		internal const string RaisedHoverBackgroundColorPropertyName = "RaisedHoverBackgroundColor";
		private Brush _raisedHoverBackgroundColor;
		#endregion // RaisedHoverBackgroundColor

		#region RaisedBorderColor
		internal const string RaisedBorderColorPropertyName = "RaisedBorderColor";
		private Brush _raisedBorderColor;
		#endregion // RaisedBorderColor

		#region RaisedRestingElevation
		internal const string RaisedRestingElevationPropertyName = "RaisedRestingElevation";
		#endregion // RaisedRestingElevation

		#region RaisedHoverElevation
		internal const string RaisedHoverElevationPropertyName = "RaisedHoverElevation";
		#endregion // RaisedHoverElevation

		#region RaisedFocusElevation
		internal const string RaisedFocusElevationPropertyName = "RaisedFocusElevation";
		#endregion // RaisedFocusElevation

		#region RaisedBorderWidth
		internal const string RaisedBorderWidthPropertyName = "RaisedBorderWidth";
		#endregion // RaisedBorderWidth

		#region RaisedCornerRadius
		internal const string RaisedCornerRadiusPropertyName = "RaisedCornerRadius";
		#endregion // RaisedCornerRadius

		#region RaisedRippleColor
		internal const string RaisedRippleColorPropertyName = "RaisedRippleColor";
		private Brush _raisedRippleColor;
		#endregion // RaisedRippleColor

		#region FlatBackgroundColor
		/// <summary>
		/// Flat* entries repeat the Raised pattern: Brush fields for colors and name-only constants
		/// for the elevations, border width and corner radius.
		/// </summary>
		internal const string FlatBackgroundColorPropertyName = "FlatBackgroundColor";
		private Brush _flatBackgroundColor;
		#endregion // FlatBackgroundColor

		#region FlatDisabledBackgroundColor
		internal const string FlatDisabledBackgroundColorPropertyName = "FlatDisabledBackgroundColor";
		private Brush _flatDisabledBackgroundColor;
		#endregion // FlatDisabledBackgroundColor

		#region FlatDisabledBorderColor
		internal const string FlatDisabledBorderColorPropertyName = "FlatDisabledBorderColor";
		private Brush _flatDisabledBorderColor;
		#endregion // FlatDisabledBorderColor

		#region FlatDisabledTextColor
		internal const string FlatDisabledTextColorPropertyName = "FlatDisabledTextColor";
		private Brush _flatDisabledTextColor;
		#endregion // FlatDisabledTextColor

		#region FlatDisabledElevation
		/// <summary>
		/// As in the Raised group, the disabled elevation has a name but no field.
		/// </summary>
		internal const string FlatDisabledElevationPropertyName = "FlatDisabledElevation";
		#endregion // FlatDisabledElevation

		#region FlatHoverBackgroundColor
		internal const string FlatHoverBackgroundColorPropertyName = "FlatHoverBackgroundColor";
		private Brush _flatHoverBackgroundColor;
		#endregion // FlatHoverBackgroundColor

		#region FlatBorderColor
		internal const string FlatBorderColorPropertyName = "FlatBorderColor";
		private Brush _flatBorderColor;
		#endregion // FlatBorderColor

		#region FlatRestingElevation
		internal const string FlatRestingElevationPropertyName = "FlatRestingElevation";
		#endregion // FlatRestingElevation

		#region FlatHoverElevation
		internal const string FlatHoverElevationPropertyName = "FlatHoverElevation";
		#endregion // FlatHoverElevation

		#region FlatFocusElevation
		internal const string FlatFocusElevationPropertyName = "FlatFocusElevation";
		#endregion // FlatFocusElevation

		#region FlatRippleColor
		internal const string FlatRippleColorPropertyName = "FlatRippleColor";
		private Brush _flatRippleColor;
		#endregion // FlatRippleColor

		#region FlatTextColor
		/// <summary>
		/// The Flat text, hover-text and focus entries sit directly in this group, unlike Raised,
		/// whose equivalents appear further down.
		/// </summary>
		internal const string FlatTextColorPropertyName = "FlatTextColor";
		private Brush _flatTextColor;
		#endregion // FlatTextColor

		#region FlatHoverTextColor
		internal const string FlatHoverTextColorPropertyName = "FlatHoverTextColor";
		private Brush _flatHoverTextColor;
		#endregion // FlatHoverTextColor

		#region FlatFocusBackgroundColor
		internal const string FlatFocusBackgroundColorPropertyName = "FlatFocusBackgroundColor";
		private Brush _flatFocusBackgroundColor;
		#endregion // FlatFocusBackgroundColor

		#region FlatFocusTextColor
		internal const string FlatFocusTextColorPropertyName = "FlatFocusTextColor";
		private Brush _flatFocusTextColor;
		#endregion // FlatFocusTextColor

		#region FlatBorderWidth
		internal const string FlatBorderWidthPropertyName = "FlatBorderWidth";
		#endregion // FlatBorderWidth

		#region FlatCornerRadius
		internal const string FlatCornerRadiusPropertyName = "FlatCornerRadius";
		#endregion // FlatCornerRadius

		#region BackgroundColor
		/// <summary>
		/// Unprefixed general entries begin here. Several share their exact text with theme keys
		/// above, such as BackgroundColor, BorderColor, DisabledTextColor and ElevationMode. A bare
		/// string therefore does not reveal which of the two sets it came from.
		/// </summary>
		internal const string BackgroundColorPropertyName = "BackgroundColor";
		private Brush _backgroundColor;
		#endregion // BackgroundColor

		#region DisabledBackgroundColor
		internal const string DisabledBackgroundColorPropertyName = "DisabledBackgroundColor";
		private Brush _disabledBackgroundColor;
		#endregion // DisabledBackgroundColor

		#region DisabledBorderColor
		internal const string DisabledBorderColorPropertyName = "DisabledBorderColor";
		private Brush _disabledBorderColor;
		#endregion // DisabledBorderColor

		#region DisabledTextColor
		internal const string DisabledTextColorPropertyName = "DisabledTextColor";
		private Brush _disabledTextColor;
		#endregion // DisabledTextColor

		#region DisabledElevation
		internal const string DisabledElevationPropertyName = "DisabledElevation";
		#endregion // DisabledElevation

		#region ElevationMode
		/// <summary>
		/// _elevationMode has no initializer and starts at the ElevationMode type's default value.
		/// </summary>
		internal const string ElevationModePropertyName = "ElevationMode";
		private ElevationMode _elevationMode;
		#endregion // ElevationMode

		#region HoverBackgroundColor
		internal const string HoverBackgroundColorPropertyName = "HoverBackgroundColor";
		private Brush _hoverBackgroundColor;
		#endregion // HoverBackgroundColor

		#region BorderColor
		internal const string BorderColorPropertyName = "BorderColor";
		private Brush _borderColor;
		#endregion // BorderColor

		#region RestingElevation
		/// <summary>
		/// The general elevation entries have names only. Their text equals the matching theme keys
		/// RestingElevation, HoverElevation and FocusElevation.
		/// </summary>
		internal const string RestingElevationPropertyName = "RestingElevation";
		#endregion // RestingElevation

		#region HoverElevation
		internal const string HoverElevationPropertyName = "HoverElevation";
		#endregion // HoverElevation

		#region FocusElevation
		internal const string FocusElevationPropertyName = "FocusElevation";
		#endregion // FocusElevation

		#region TextStyle
		/// <summary>
		/// _textStyle holds a FontInfo and starts at that type's default, because no initializer is
		/// given.
		/// </summary>
		internal const string TextStylePropertyName = "TextStyle";
		private FontInfo _textStyle;
		#endregion // TextStyle

		#region TextColor
		internal const string TextColorPropertyName = "TextColor";
		private Brush _textColor;
		#endregion // TextColor

		#region HoverTextColor
		internal const string HoverTextColorPropertyName = "HoverTextColor";
		private Brush _hoverTextColor;
		#endregion // HoverTextColor

		#region RippleColor
		internal const string RippleColorPropertyName = "RippleColor";
		private Brush _rippleColor;
		#endregion // RippleColor

		#region RaisedTextColor
		/// <summary>
		/// These Raised text and focus entries are declared apart from the Raised block above.
		/// Declaration order has no effect here, since none of these fields has an initializer that
		/// reads another field.
		/// </summary>
		internal const string RaisedTextColorPropertyName = "RaisedTextColor";
		private Brush _raisedTextColor;
		#endregion // RaisedTextColor

		#region RaisedHoverTextColor
		internal const string RaisedHoverTextColorPropertyName = "RaisedHoverTextColor";
		private Brush _raisedHoverTextColor;
		#endregion // RaisedHoverTextColor

		#region RaisedFocusBackgroundColor
		internal const string RaisedFocusBackgroundColorPropertyName = "RaisedFocusBackgroundColor";
		private Brush _raisedFocusBackgroundColor;
		#endregion // RaisedFocusBackgroundColor

		#region RaisedFocusTextColor
		internal const string RaisedFocusTextColorPropertyName = "RaisedFocusTextColor";
		private Brush _raisedFocusTextColor;
		#endregion // RaisedFocusTextColor

		#region FocusBackgroundColor
		internal const string FocusBackgroundColorPropertyName = "FocusBackgroundColor";
		private Brush _focusBackgroundColor;
		#endregion // FocusBackgroundColor

		#region FocusTextColor
		internal const string FocusTextColorPropertyName = "FocusTextColor";
		private Brush _focusTextColor;
		#endregion // FocusTextColor

		#region BorderWidth
		/// <summary>
		/// The general border width and corner radius have names only, matching the theme keys
		/// BorderWidth and CornerRadius character for character.
		/// </summary>
		internal const string BorderWidthPropertyName = "BorderWidth";
		#endregion // BorderWidth

		#region CornerRadius
		internal const string CornerRadiusPropertyName = "CornerRadius";
		#endregion // CornerRadius

		#region OutlinedBackgroundColor
		/// <summary>
		/// Outlined* entries follow the same layout as Raised and Flat, with Brush fields for
		/// colors and name-only elevation, width and radius entries.
		/// </summary>
		internal const string OutlinedBackgroundColorPropertyName = "OutlinedBackgroundColor";
		private Brush _outlinedBackgroundColor;
		#endregion // OutlinedBackgroundColor

		#region OutlinedDisabledBackgroundColor
		internal const string OutlinedDisabledBackgroundColorPropertyName = "OutlinedDisabledBackgroundColor";
		private Brush _outlinedDisabledBackgroundColor;
		#endregion // OutlinedDisabledBackgroundColor

		#region OutlinedDisabledBorderColor
		internal const string OutlinedDisabledBorderColorPropertyName = "OutlinedDisabledBorderColor";
		private Brush _outlinedDisabledBorderColor;
		#endregion // OutlinedDisabledBorderColor

		#region OutlinedDisabledTextColor
		internal const string OutlinedDisabledTextColorPropertyName = "OutlinedDisabledTextColor";
		private Brush _outlinedDisabledTextColor;
		#endregion // OutlinedDisabledTextColor

		#region OutlinedDisabledElevation
		internal const string OutlinedDisabledElevationPropertyName = "OutlinedDisabledElevation";
		#endregion // OutlinedDisabledElevation

		#region OutlinedHoverBackgroundColor
		internal const string OutlinedHoverBackgroundColorPropertyName = "OutlinedHoverBackgroundColor";
		private Brush _outlinedHoverBackgroundColor;
		#endregion // OutlinedHoverBackgroundColor

		#region OutlinedBorderColor
		internal const string OutlinedBorderColorPropertyName = "OutlinedBorderColor";
		private Brush _outlinedBorderColor;
		#endregion // OutlinedBorderColor

		#region OutlinedRestingElevation
		internal const string OutlinedRestingElevationPropertyName = "OutlinedRestingElevation";
		#endregion // OutlinedRestingElevation

		#region OutlinedHoverElevation
		internal const string OutlinedHoverElevationPropertyName = "OutlinedHoverElevation";
		#endregion // OutlinedHoverElevation

		#region OutlinedFocusElevation
		internal const string OutlinedFocusElevationPropertyName = "OutlinedFocusElevation";
		#endregion // OutlinedFocusElevation

		#region OutlinedBorderWidth
		internal const string OutlinedBorderWidthPropertyName = "OutlinedBorderWidth";
		#endregion // OutlinedBorderWidth

		#region OutlinedCornerRadius
		internal const string OutlinedCornerRadiusPropertyName = "OutlinedCornerRadius";
		#endregion // OutlinedCornerRadius

		#region OutlinedRippleColor
		internal const string OutlinedRippleColorPropertyName = "OutlinedRippleColor";
		private Brush _outlinedRippleColor;
		#endregion // OutlinedRippleColor

		#region OutlinedTextColor
		internal const string OutlinedTextColorPropertyName = "OutlinedTextColor";
		private Brush _outlinedTextColor;
		#endregion // OutlinedTextColor

		#region OutlinedHoverTextColor
		internal const string OutlinedHoverTextColorPropertyName = "OutlinedHoverTextColor";
		private Brush _outlinedHoverTextColor;
		#endregion // OutlinedHoverTextColor

		#region OutlinedFocusBackgroundColor
		internal const string OutlinedFocusBackgroundColorPropertyName = "OutlinedFocusBackgroundColor";
		private Brush _outlinedFocusBackgroundColor;
		#endregion // OutlinedFocusBackgroundColor

		#region OutlinedFocusTextColor
		internal const string OutlinedFocusTextColorPropertyName = "OutlinedFocusTextColor";
		private Brush _outlinedFocusTextColor;
		#endregion // OutlinedFocusTextColor

		#region FabBackgroundColor
		/// <summary>
		/// Fab* entries repeat the same layout, with a Brush field for each color entry.
		/// </summary>
		internal const string FabBackgroundColorPropertyName = "FabBackgroundColor";
		private Brush _fabBackgroundColor;
		#endregion // FabBackgroundColor

		#region FabDisabledBackgroundColor
		internal const string FabDisabledBackgroundColorPropertyName = "FabDisabledBackgroundColor";
		private Brush _fabDisabledBackgroundColor;
		#endregion // FabDisabledBackgroundColor

		#region FabDisabledBorderColor
		internal const string FabDisabledBorderColorPropertyName = "FabDisabledBorderColor";
		private Brush _fabDisabledBorderColor;
		#endregion // FabDisabledBorderColor

		#region FabDisabledTextColor
		internal const string FabDisabledTextColorPropertyName = "FabDisabledTextColor";
		private Brush _fabDisabledTextColor;
		#endregion // FabDisabledTextColor

		#region FabDisabledElevation
		internal const string FabDisabledElevationPropertyName = "FabDisabledElevation";
		#endregion // FabDisabledElevation

		#region FabHoverBackgroundColor
		internal const string FabHoverBackgroundColorPropertyName = "FabHoverBackgroundColor";
		/// <summary>
		/// The field's word order, hover then Fab, differs from its constant's, Fab then hover.
		/// Search for this field by its own name when tracing the stored value.
		/// </summary>
		private Brush _hoverFabBackgroundColor;
		#endregion // FabHoverBackgroundColor

		#region FabBorderColor
		internal const string FabBorderColorPropertyName = "FabBorderColor";
		private Brush _fabBorderColor;
		#endregion // FabBorderColor

		#region FabRestingElevation
		internal const string FabRestingElevationPropertyName = "FabRestingElevation";
		#endregion // FabRestingElevation

		#region FabHoverElevation
		internal const string FabHoverElevationPropertyName = "FabHoverElevation";
		#endregion // FabHoverElevation

		#region FabFocusElevation
		internal const string FabFocusElevationPropertyName = "FabFocusElevation";
		#endregion // FabFocusElevation

		#region FabBorderWidth
		internal const string FabBorderWidthPropertyName = "FabBorderWidth";
		#endregion // FabBorderWidth

		#region FabCornerRadius
		internal const string FabCornerRadiusPropertyName = "FabCornerRadius";
		#endregion // FabCornerRadius

		#region FabRippleColor
		internal const string FabRippleColorPropertyName = "FabRippleColor";
		private Brush _fabRippleColor;
		#endregion // FabRippleColor

		#region FabTextColor
		internal const string FabTextColorPropertyName = "FabTextColor";
		private Brush _fabTextColor;
		#endregion // FabTextColor

		#region FabHoverTextColor
		internal const string FabHoverTextColorPropertyName = "FabHoverTextColor";
		private Brush _fabHoverTextColor;
		#endregion // FabHoverTextColor

		#region FabFocusBackgroundColor
		internal const string FabFocusBackgroundColorPropertyName = "FabFocusBackgroundColor";
		private Brush _fabFocusBackgroundColor;
		#endregion // FabFocusBackgroundColor

		#region FabFocusTextColor
		internal const string FabFocusTextColorPropertyName = "FabFocusTextColor";
		private Brush _fabFocusTextColor;
		#endregion // FabFocusTextColor

		#region IconBackgroundColor
		/// <summary>
		/// Icon* entries close the style groups, again with Brush fields for colors and name-only
		/// constants for elevation, border width and corner radius.
		/// </summary>
		internal const string IconBackgroundColorPropertyName = "IconBackgroundColor";
		private Brush _iconBackgroundColor;
		#endregion // IconBackgroundColor

		#region IconDisabledBackgroundColor
		internal const string IconDisabledBackgroundColorPropertyName = "IconDisabledBackgroundColor";
		private Brush _iconDisabledBackgroundColor;
		#endregion // IconDisabledBackgroundColor

		#region IconDisabledBorderColor
		internal const string IconDisabledBorderColorPropertyName = "IconDisabledBorderColor";
		private Brush _iconDisabledBorderColor;
		#endregion // IconDisabledBorderColor

		#region IconDisabledTextColor
		internal const string IconDisabledTextColorPropertyName = "IconDisabledTextColor";
		private Brush _iconDisabledTextColor;
		#endregion // IconDisabledTextColor

		#region IconDisabledElevation
		internal const string IconDisabledElevationPropertyName = "IconDisabledElevation";
		#endregion // IconDisabledElevation

		#region IconHoverBackgroundColor
		internal const string IconHoverBackgroundColorPropertyName = "IconHoverBackgroundColor";
		private Brush _iconHoverBackgroundColor;
		#endregion // IconHoverBackgroundColor

		#region IconBorderColor
		internal const string IconBorderColorPropertyName = "IconBorderColor";
		private Brush _iconBorderColor;
		#endregion // IconBorderColor

		#region IconRestingElevation
		internal const string IconRestingElevationPropertyName = "IconRestingElevation";
		#endregion // IconRestingElevation

		#region IconHoverElevation
		internal const string IconHoverElevationPropertyName = "IconHoverElevation";
		#endregion // IconHoverElevation

		#region IconFocusElevation
		internal const string IconFocusElevationPropertyName = "IconFocusElevation";
		#endregion // IconFocusElevation

		#region IconBorderWidth
		internal const string IconBorderWidthPropertyName = "IconBorderWidth";
		#endregion // IconBorderWidth

		#region IconCornerRadius
		internal const string IconCornerRadiusPropertyName = "IconCornerRadius";
		#endregion // IconCornerRadius

		#region IconRippleColor
		internal const string IconRippleColorPropertyName = "IconRippleColor";
		private Brush _iconRippleColor;
		#endregion // IconRippleColor

		#region IconTextColor
		internal const string IconTextColorPropertyName = "IconTextColor";
		private Brush _iconTextColor;
		#endregion // IconTextColor

		#region IconHoverTextColor
		internal const string IconHoverTextColorPropertyName = "IconHoverTextColor";
		private Brush _iconHoverTextColor;
		#endregion // IconHoverTextColor

		#region IconFocusBackgroundColor
		internal const string IconFocusBackgroundColorPropertyName = "IconFocusBackgroundColor";
		private Brush _iconFocusBackgroundColor;
		#endregion // IconFocusBackgroundColor

		#region IconFocusTextColor
		internal const string IconFocusTextColorPropertyName = "IconFocusTextColor";
		private Brush _iconFocusTextColor;
		#endregion // IconFocusTextColor

		#region FillAvailableSpace
		/// <summary>
		/// The explicit false matches the default for bool, so removing the initializer would not
		/// change the starting value.
		/// </summary>
		internal const string FillAvailableSpacePropertyName = "FillAvailableSpace";
		private bool _fillAvailableSpace = false;
		#endregion // FillAvailableSpace

		#region IsFocused
		/// <summary>
		/// _isFocused has no initializer and starts false.
		/// </summary>
		internal const string IsFocusedPropertyName = "IsFocused";
		private bool _isFocused;
		#endregion // IsFocused

		#region IsFocusStyleEnabled
		/// <summary>
		/// IsFocusStyleEnabled has a name but no field in this declaration.
		/// </summary>
		internal const string IsFocusStyleEnabledPropertyName = "IsFocusStyleEnabled";

		#endregion // IsFocusStyleEnabled

		#region DisableRipple
		/// <summary>
		/// DisableRipple and ActualDisableRipple are backed by two separate bool fields. Both start
		/// false, and nothing shown here copies one into the other.
		/// </summary>
		internal const string DisableRipplePropertyName = "DisableRipple";
		private bool _disableRipple;
		#endregion // DisableRipple

		#region ActualDisableRipple
		internal const string ActualDisableRipplePropertyName = "ActualDisableRipple";
		private bool _actualDisableRipple;
		#endregion

		#region DisableHover
		/// <summary>
		/// _disableHover and _isHover are independent fields. Both start false, and this
		/// declaration ties neither to the other.
		/// </summary>
		internal const string DisableHoverPropertyName = "DisableHover";
		private bool _disableHover;
		#endregion // DisableHover

		#region IsHover
		internal const string IsHoverPropertyName = "IsHover";
		private bool _isHover;
		#endregion // IsHover

		#region IsDisabled
		/// <summary>
		/// _isDisabled starts false, as it has no initializer.
		/// </summary>
		internal const string IsDisabledPropertyName = "IsDisabled";
		private bool _isDisabled;
		#endregion // IsDisabled

		#region DisableTransitions
		/// <summary>
		/// _disableTransitions starts false, as it has no initializer.
		/// </summary>
		internal const string DisableTransitionsPropertyName = "DisableTransitions";
		private bool _disableTransitions;
		#endregion // DisableTransitions

		#region DisablePointer
		/// <summary>
		/// _disablePointer starts false, as it has no initializer.
		/// </summary>
		internal const string DisablePointerPropertyName = "DisablePointer";
		private bool _disablePointer;
		#endregion

		#region ContentPaddingLeft
		/// <summary>
		/// Content padding has one name per side (left, top, right, bottom), with no field in any
		/// of these four regions.
		/// </summary>
		internal const string ContentPaddingLeftPropertyName = "ContentPaddingLeft";
		#endregion // ContentPaddingLeft

		#region ContentPaddingTop
		internal const string ContentPaddingTopPropertyName = "ContentPaddingTop";
		#endregion // ContentPaddingTop

		#region ContentPaddingRight
		internal const string ContentPaddingRightPropertyName = "ContentPaddingRight";
		#endregion // ContentPaddingRight

		#region ContentPaddingBottom
		internal const string ContentPaddingBottomPropertyName = "ContentPaddingBottom";
		#endregion // ContentPaddingBottom

		#region HorizontalContentAlignment
		/// <summary>
		/// Horizontal and vertical content alignment have names only, with no backing field here.
		/// </summary>
		internal const string HorizontalContentAlignmentPropertyName = "HorizontalContentAlignment";
		#endregion // HorizontalContentAlignment

		#region VerticalContentAlignment
		internal const string VerticalContentAlignmentPropertyName = "VerticalContentAlignment";
		#endregion // VerticalContentAlignment

		#region ClickTunneling
		/// <summary>
		/// ClickTunneling has a name but no field in this declaration.
		/// </summary>
		internal const string ClickTunnelingPropertyName = "ClickTunneling";
		#endregion // ClickTunneling

		#region StopPropagation
		internal const string StopPropagationPropertyName = "StopPropagation";

		/// <summary>
		/// The explicit false equals the bool default, the same as _fillAvailableSpace above.
		/// </summary>
		private bool _stopPropagation = false;
		#endregion // StopPropagation

		#region ExternalObject
		/// <summary>
		/// Virtual, so a derived class can override it and return its own XamButton. Each call
		/// constructs a new wrapper, and nothing in this method stores it in the ExternalObject
		/// field.
		/// </summary>
		internal virtual XamButton CreateExternalObject()
		{
			// This instance is passed to the XamButton constructor.
			XamButton result = new XamButton(this);

			// The wrapper's OnImplementation_PropertyChanged runs once here, before the wrapper is
			// returned, so the caller receives it only after that call has completed.
			result.OnImplementation_PropertyChanged(string.Empty);

			// The result is handed back to the caller only; the ExternalObject field is left as it
			// was.
			return result;
		}
		#endregion // ExternalObject
		#region IWidgetInternalObject Members

		/// <summary>
		/// Explicit interface implementation, reachable only through an IWidgetInternalObject
		/// reference, and typed as object rather than XamButton.
		/// </summary>
		object IWidgetInternalObject.ExternalObject
        {
            // When the field is non-null, the stored wrapper is returned. When it is null,
            // CreateExternalObject builds a new XamButton on every call, and this getter does not
            // write that result back to the field.
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }

        #endregion
    }
}
