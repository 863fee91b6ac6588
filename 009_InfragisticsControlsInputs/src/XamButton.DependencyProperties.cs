/*
 * Registers the dependency properties of XamButton: twenty-three read-only Actual properties and a
 * much larger set of writable styling and state properties. Each read-only property is built from
 * a private DependencyPropertyKey whose default is resolved once, at type initialization, from
 * ThemeResolver using Button._initialTheme and Button.Resolver; only the key's public
 * DependencyProperty is exposed. Each writable property's change callback casts the sender to
 * XamButton and hands the new value to SetInnerProperty, along with a lambda that stores it on the
 * matching Implementation member and a name string. The four font properties instead rebuild
 * Implementation.TextStyle through FontUtil, so all of them report the name TextStyle.
 */
using Infragistics;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Theming.Implementation;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs
{
    public partial class XamButton : System.Windows.Controls.ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
		/// <summary>
		/// The key is private, so only code inside XamButton can write this value, and the public
		/// field below exposes it for reading and binding. The two fields must stay in this order.
		/// Static initializers within one file run top to bottom, so the public field reads
		/// ActualAmbientShadowColorPropertyKey only after it is assigned. Swapping them would
		/// dereference a null key and make XamButton's type initialization fail. This shadow colour
		/// is resolved with no ButtonDisplayStyle argument, as are the penumbra and umbra colours.
		/// Reading Button._initialTheme here triggers Button's own static initialization first, if
		/// it hasn't run yet.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualAmbientShadowColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualAmbientShadowColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, "AmbientShadowColor"), null);

		/// <summary>
        /// Identifies the read-only ActualAmbientShadowColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualAmbientShadowColorProperty = ActualAmbientShadowColorPropertyKey.DependencyProperty;
		/// <summary>
		/// The default passes the implementation enum's ButtonDisplayStyle.Raised, which matches
		/// the writable DisplayType property's default of the public Raised value. So before
		/// XamButton code sets this value through the key, it reports the raised-style background
		/// of the initial theme. The resolved Brush is computed once for the whole type, and that
		/// single object is the default seen by every XamButton instance. Later changes to the
		/// theme or the resolver do not alter this registered default; only a write through the
		/// private key does.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "BackgroundColor"), null);

		/// <summary>
        /// Identifies the read-only ActualBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualBackgroundColorProperty = ActualBackgroundColorPropertyKey.DependencyProperty;
		/// <summary>
		/// The final null argument is the slot where the writable properties further down pass
		/// their change lambda. These read-only properties pass null, so writing a new
		/// ActualBorderColor through the key does not forward anything into Implementation. The
		/// flow goes only outward: Implementation state is reflected here, and nothing here is
		/// pushed back. Like the background colour, the default is the raised-style border brush of
		/// the initial theme. The string "BorderColor" is the lookup key handed to the resolver,
		/// separate from the registered name "ActualBorderColor".
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "BorderColor"), null);

		/// <summary>
        /// Identifies the read-only ActualBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualBorderColorProperty = ActualBorderColorPropertyKey.DependencyProperty;
		/// <summary>
		/// The property is registered as double and uses ResolveDouble. Each read-only default in
		/// this file uses the resolver variant whose result type matches the registered type:
		/// ResolveBrush for Brush, ResolveDouble for double, ResolveInt for int,
		/// ResolveCornerRadius for CornerRadius and ResolveElevationMode for ElevationMode. Keep
		/// that pairing when adding a property, so the default matches the property's type. The
		/// writable BorderWidth defaults to double.NaN, while this Actual value starts from the
		/// theme's raised-style width instead.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualBorderWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualBorderWidth", typeof(double), typeof(XamButton), ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "BorderWidth"), null);

		/// <summary>
        /// Identifies the read-only ActualBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualBorderWidthProperty = ActualBorderWidthPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the only resolution in the file that also passes a density,
		/// ControlDisplayDensity.Minimal. That is the same constant registered as the ActualDensity
		/// default just below, so the initial corner radius and the initial reported density agree.
		/// If the ActualDensity default changes, this argument should be reviewed with it. The
		/// writable CornerRadius and its per-style variants default to a CornerRadius with all four
		/// corners set to double.NaN, whereas this property starts from a concrete resolved radius
		/// for the raised style.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualCornerRadiusPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), ThemeResolver.ResolveCornerRadius(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, ControlDisplayDensity.Minimal, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "CornerRadius"), null);

		/// <summary>
        /// Identifies the read-only ActualCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualCornerRadiusProperty = ActualCornerRadiusPropertyKey.DependencyProperty;
		/// <summary>
		/// Unlike most of its neighbours, this default is a plain constant and is not resolved from
		/// the theme. The writable Density property defaults to ControlDisplayDensity.Auto. So with
		/// no values set, a button reports Density = Auto and ActualDensity = Minimal: the
		/// requested and the effective value differ by design of these defaults. Code that compares
		/// the two should not assume they start equal. Any other value here appears only after
		/// XamButton writes through ActualDensityPropertyKey.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDensityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDensity", typeof(ControlDisplayDensity), typeof(XamButton), ControlDisplayDensity.Minimal, null);

		/// <summary>
        /// Identifies the read-only ActualDensity dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the disabled-state counterpart of ActualBackgroundColor, resolved for the raised
		/// style under the "DisabledBackgroundColor" key. Several writable inputs relate to it:
		/// DisabledBackgroundColor and one per style (RaisedDisabledBackgroundColor,
		/// FlatDisabledBackgroundColor, OutlinedDisabledBackgroundColor,
		/// FabDisabledBackgroundColor, IconDisabledBackgroundColor). All of them default to null,
		/// and each forwards to its own Implementation member. This read-only property only carries
		/// the theme default until XamButton code updates it through the key.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDisabledBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "DisabledBackgroundColor"), null);

		/// <summary>
        /// Identifies the read-only ActualDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDisabledBackgroundColorProperty = ActualDisabledBackgroundColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the disabled-state border brush, resolved once for ButtonDisplayStyle.Raised.
		/// Because the default is evaluated while XamButton's static fields are initialized,
		/// Button.Resolver must be able to answer at that moment. A failure inside ThemeResolver
		/// here would surface as a type-initialization failure of XamButton as a whole, not as an
		/// error on one property. The writable DisabledBorderColor and the style-specific
		/// DisabledBorderColor variants all start as null.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDisabledBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "DisabledBorderColor"), null);

		/// <summary>
        /// Identifies the read-only ActualDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDisabledBorderColorProperty = ActualDisabledBorderColorPropertyKey.DependencyProperty;
		/// <summary>
		/// Elevations are registered as int and resolved with ResolveInt. The writable
		/// DisabledElevation and every style-specific DisabledElevation variant default to -1. This
		/// Actual property does not default to -1; it starts at whatever ResolveInt returns for the
		/// raised style's "DisabledElevation" key. As with the other Actual properties, a different
		/// value appears only once XamButton code sets it through
		/// ActualDisabledElevationPropertyKey.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDisabledElevationPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDisabledElevation", typeof(int), typeof(XamButton), ThemeResolver.ResolveInt(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "DisabledElevation"), null);

		/// <summary>
        /// Identifies the read-only ActualDisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDisabledElevationProperty = ActualDisabledElevationPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the text brush for the disabled state, again resolved for the raised style of
		/// the initial theme. Along with ActualDisabledBackgroundColor, ActualDisabledBorderColor
		/// and ActualDisabledElevation, it forms the full set of disabled-state Actual values
		/// declared here. The writable IsDisabled property, which defaults to false, is forwarded
		/// to Implementation.IsDisabled. That is separate from the enabled state inherited from the
		/// WPF control base class.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDisabledTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "DisabledTextColor"), null);

		/// <summary>
        /// Identifies the read-only ActualDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDisabledTextColorProperty = ActualDisabledTextColorPropertyKey.DependencyProperty;
		/// <summary>
		/// The default is the literal false and is not looked up in the theme. It matches the
		/// writable DisableRipple default of false, so a fresh button reports the ripple as not
		/// disabled on both the requested and the effective side. This property holds a bool, while
		/// ActualRippleColor holds the brush, so the ripple's on/off state and its colour are
		/// tracked separately.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDisableRipplePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDisableRipple", typeof(bool), typeof(XamButton), false, null);

		/// <summary>
        /// Identifies the read-only ActualDisableRipple dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDisableRippleProperty = ActualDisableRipplePropertyKey.DependencyProperty;
		/// <summary>
		/// ResolveElevationMode is called without a ButtonDisplayStyle, so the elevation mode
		/// default does not depend on display style. The writable ElevationMode property defaults
		/// to the fixed constant ElevationMode.DropShadow, chosen independently of this resolution.
		/// A fresh button can therefore report a requested mode and an actual mode that differ,
		/// depending on the initial theme. Code reading the effective mode should use this property
		/// rather than ElevationMode.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualElevationModePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualElevationMode", typeof(ElevationMode), typeof(XamButton), ThemeResolver.ResolveElevationMode(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, "ElevationMode"), null);

		/// <summary>
        /// Identifies the read-only ActualElevationMode dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualElevationModeProperty = ActualElevationModePropertyKey.DependencyProperty;
		/// <summary>
		/// This is the focused-state background, resolved for the raised style. The writable side
		/// has FocusBackgroundColor plus a per-style variant for each of Raised, Flat, Outlined,
		/// Fab and Icon, all defaulting to null. Two related writable properties are IsFocused,
		/// default false, which is forwarded to Implementation.IsFocused, and IsFocusStyleEnabled,
		/// which is the only boolean styling input here that defaults to true.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "FocusBackgroundColor"), null);

		/// <summary>
        /// Identifies the read-only ActualFocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualFocusBackgroundColorProperty = ActualFocusBackgroundColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the elevation for the focused state, as an int from ResolveInt with the raised
		/// style. Focus, hover, resting and disabled each have their own Actual elevation property,
		/// so four separate int values are kept rather than a single one. The matching writable
		/// FocusElevation and its per-style variants default to -1. Reading
		/// GetValue(ActualFocusElevationProperty) returns a boxed int, so it must be unboxed as
		/// int, not as double.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusElevationPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusElevation", typeof(int), typeof(XamButton), ThemeResolver.ResolveInt(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "FocusElevation"), null);

		/// <summary>
        /// Identifies the read-only ActualFocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualFocusElevationProperty = ActualFocusElevationPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the focused-state text brush for the raised style. Along with
		/// ActualFocusBackgroundColor and ActualFocusElevation, it completes the focus group; focus
		/// has no separate border colour or border width among these Actual properties. On the
		/// writable side, FocusTextColor and RaisedFocusTextColor, FlatFocusTextColor,
		/// OutlinedFocusTextColor, FabFocusTextColor and IconFocusTextColor each default to null
		/// and are forwarded one-to-one to Implementation members of the same name.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "FocusTextColor"), null);

		/// <summary>
        /// Identifies the read-only ActualFocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualFocusTextColorProperty = ActualFocusTextColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the hover background, resolved for the raised style under the
		/// "HoverBackgroundColor" key. The writable IsHover flag, default false, is forwarded to
		/// Implementation.IsHover. DisableHover, also default false, is a separate flag forwarded
		/// to Implementation.DisableHover. The writable HoverBackgroundColor and its per-style
		/// variants start as null, leaving this resolved brush as the only non-null hover
		/// background at startup.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualHoverBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "HoverBackgroundColor"), null);

		/// <summary>
        /// Identifies the read-only ActualHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualHoverBackgroundColorProperty = ActualHoverBackgroundColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the hover-state elevation, as an int from ResolveInt for the raised style. As
		/// with the other elevation properties, the writable inputs (HoverElevation,
		/// RaisedHoverElevation, FlatHoverElevation, OutlinedHoverElevation, FabHoverElevation,
		/// IconHoverElevation) default to -1. This read-only value keeps the theme-resolved number
		/// until XamButton code updates it through the private key.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualHoverElevationPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHoverElevation", typeof(int), typeof(XamButton), ThemeResolver.ResolveInt(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "HoverElevation"), null);

		/// <summary>
        /// Identifies the read-only ActualHoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualHoverElevationProperty = ActualHoverElevationPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the hover-state text brush, resolved for the raised style. Each Brush default in
		/// this file is created once during type initialization, and the same instance is the
		/// default for every XamButton until a per-instance value is set through the key. Code that
		/// modifies a brush obtained from this default, instead of replacing it, would affect every
		/// button still showing the default.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualHoverTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "HoverTextColor"), null);

		/// <summary>
        /// Identifies the read-only ActualHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualHoverTextColorProperty = ActualHoverTextColorPropertyKey.DependencyProperty;
		/// <summary>
		/// Like the ambient and umbra shadow colours, this is resolved with only the theme, the
		/// resolver and a key name, with no ButtonDisplayStyle. All three shadow colours are
		/// therefore the same whichever display type is in use when they are first read. None of
		/// the writable properties in this file sets a shadow colour, so these three Actual shadow
		/// properties take no matching writable input here.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualPenumbraShadowColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualPenumbraShadowColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, "PenumbraShadowColor"), null);

		/// <summary>
        /// Identifies the read-only ActualPenumbraShadowColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualPenumbraShadowColorProperty = ActualPenumbraShadowColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the elevation of the resting state, meaning neither hovered, focused nor
		/// disabled in the naming used here. It is resolved as an int for the raised style. The
		/// writable RestingElevation and its per-style variants default to -1, and each is
		/// forwarded to Implementation through SetInnerProperty with a name string identical to the
		/// property name.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualRestingElevationPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualRestingElevation", typeof(int), typeof(XamButton), ThemeResolver.ResolveInt(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "RestingElevation"), null);

		/// <summary>
        /// Identifies the read-only ActualRestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualRestingElevationProperty = ActualRestingElevationPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the ripple brush resolved for the raised style. ActualDisableRipple, a few
		/// entries above, is independent of it: switching the ripple off does not clear this
		/// colour, and both are kept as separate read-only values. The writable RippleColor and
		/// RaisedRippleColor, FlatRippleColor, OutlinedRippleColor, FabRippleColor and
		/// IconRippleColor all default to null.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualRippleColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualRippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "RippleColor"), null);

		/// <summary>
        /// Identifies the read-only ActualRippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualRippleColorProperty = ActualRippleColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the resting text brush for the raised style, the counterpart of the hover, focus
		/// and disabled text colours above. It is separate from the font properties further down.
		/// Those properties rebuild Implementation.TextStyle through FontUtil, passing the other
		/// three font facets as fixed arguments: "Verdana", 13 and the Normal weight and style.
		/// Changing FontSize therefore rebuilds the style with "Verdana" as the family argument
		/// whatever FontFamily currently holds.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle.Raised, "TextColor"), null);

		/// <summary>
        /// Identifies the read-only ActualTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualTextColorProperty = ActualTextColorPropertyKey.DependencyProperty;
		/// <summary>
		/// This is the last read-only property, resolved without a display style like the other two
		/// shadow colours. The declarations that follow use DependencyPropertyUtilities.Register
		/// instead of RegisterReadOnly, so they are public and settable. Each passes a change
		/// lambda in the slot where these keys pass null. DisplayType's lambda converts the public
		/// ButtonDisplayStyle to the implementation's ButtonDisplayStyle with a cast, which carries
		/// the underlying enum value across. The two enums' members must therefore stay aligned by
		/// value.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUmbraShadowColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUmbraShadowColor", typeof(System.Windows.Media.Brush), typeof(XamButton), ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.Button._initialTheme, Infragistics.Controls.Inputs.Implementation.Button.Resolver, "UmbraShadowColor"), null);

		/// <summary>
        /// Identifies the read-only ActualUmbraShadowColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualUmbraShadowColorProperty = ActualUmbraShadowColorPropertyKey.DependencyProperty;
		

		/// <summary>
        /// Identifies the BackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty BackgroundColorProperty = DependencyPropertyUtilities.Register("BackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.BackgroundColor = (System.Windows.Media.Brush)v, "BackgroundColor"));

		/// <summary>
        /// Identifies the BaseTheme dependency property.
        /// </summary>
        public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register("BaseTheme", typeof(BaseControlTheme), typeof(XamButton), BaseControlTheme.Default, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme"));

		/// <summary>
        /// Identifies the BorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty BorderColorProperty = DependencyPropertyUtilities.Register("BorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.BorderColor = (System.Windows.Media.Brush)v, "BorderColor"));

		/// <summary>
        /// Identifies the BorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty BorderWidthProperty = DependencyPropertyUtilities.Register("BorderWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.BorderWidth = (double)v, "BorderWidth"));

		/// <summary>
        /// Identifies the ContentPaddingBottom dependency property.
        /// </summary>
        public static readonly DependencyProperty ContentPaddingBottomProperty = DependencyPropertyUtilities.Register("ContentPaddingBottom", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.ContentPaddingBottom = (double)v, "ContentPaddingBottom"));

		/// <summary>
        /// Identifies the ContentPaddingLeft dependency property.
        /// </summary>
        public static readonly DependencyProperty ContentPaddingLeftProperty = DependencyPropertyUtilities.Register("ContentPaddingLeft", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.ContentPaddingLeft = (double)v, "ContentPaddingLeft"));

		/// <summary>
        /// Identifies the ContentPaddingRight dependency property.
        /// </summary>
        public static readonly DependencyProperty ContentPaddingRightProperty = DependencyPropertyUtilities.Register("ContentPaddingRight", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.ContentPaddingRight = (double)v, "ContentPaddingRight"));

		/// <summary>
        /// Identifies the ContentPaddingTop dependency property.
        /// </summary>
        public static readonly DependencyProperty ContentPaddingTopProperty = DependencyPropertyUtilities.Register("ContentPaddingTop", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.ContentPaddingTop = (double)v, "ContentPaddingTop"));

		/// <summary>
        /// Identifies the CornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty CornerRadiusProperty = DependencyPropertyUtilities.Register("CornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.CornerRadius = (System.Windows.CornerRadius)v, "CornerRadius"));

		/// <summary>
        /// Identifies the Density dependency property.
        /// </summary>
        public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register("Density", typeof(ControlDisplayDensity), typeof(XamButton), ControlDisplayDensity.Auto, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.Density = (ControlDisplayDensity)v, "Density"));

		/// <summary>
        /// Identifies the DisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty DisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("DisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisabledBackgroundColor = (System.Windows.Media.Brush)v, "DisabledBackgroundColor"));

		/// <summary>
        /// Identifies the DisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty DisabledBorderColorProperty = DependencyPropertyUtilities.Register("DisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisabledBorderColor = (System.Windows.Media.Brush)v, "DisabledBorderColor"));

		/// <summary>
        /// Identifies the DisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty DisabledElevationProperty = DependencyPropertyUtilities.Register("DisabledElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisabledElevation = (int)v, "DisabledElevation"));

		/// <summary>
        /// Identifies the DisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty DisabledTextColorProperty = DependencyPropertyUtilities.Register("DisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisabledTextColor = (System.Windows.Media.Brush)v, "DisabledTextColor"));

		/// <summary>
        /// Identifies the DisableHover dependency property.
        /// </summary>
        public static readonly DependencyProperty DisableHoverProperty = DependencyPropertyUtilities.Register("DisableHover", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisableHover = (bool)v, "DisableHover"));

		/// <summary>
        /// Identifies the DisablePointer dependency property.
        /// </summary>
        public static readonly DependencyProperty DisablePointerProperty = DependencyPropertyUtilities.Register("DisablePointer", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisablePointer = (bool)v, "DisablePointer"));

		/// <summary>
        /// Identifies the DisableRipple dependency property.
        /// </summary>
        public static readonly DependencyProperty DisableRippleProperty = DependencyPropertyUtilities.Register("DisableRipple", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisableRipple = (bool)v, "DisableRipple"));

		/// <summary>
        /// Identifies the DisableTransitions dependency property.
        /// </summary>
        public static readonly DependencyProperty DisableTransitionsProperty = DependencyPropertyUtilities.Register("DisableTransitions", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisableTransitions = (bool)v, "DisableTransitions"));

		/// <summary>
        /// Identifies the DisplayType dependency property.
        /// </summary>
        public static readonly DependencyProperty DisplayTypeProperty = DependencyPropertyUtilities.Register("DisplayType", typeof(Infragistics.Controls.Inputs.ButtonDisplayStyle), typeof(XamButton), Infragistics.Controls.Inputs.ButtonDisplayStyle.Raised, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.DisplayType = (Infragistics.Controls.Inputs.Implementation.ButtonDisplayStyle)(Infragistics.Controls.Inputs.ButtonDisplayStyle)v, "DisplayType"));

		/// <summary>
        /// Identifies the ElevationMode dependency property.
        /// </summary>
        public static readonly DependencyProperty ElevationModeProperty = DependencyPropertyUtilities.Register("ElevationMode", typeof(ElevationMode), typeof(XamButton), ElevationMode.DropShadow, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.ElevationMode = (ElevationMode)v, "ElevationMode"));

		/// <summary>
        /// Identifies the FabBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabBackgroundColorProperty = DependencyPropertyUtilities.Register("FabBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabBackgroundColor = (System.Windows.Media.Brush)v, "FabBackgroundColor"));

		/// <summary>
        /// Identifies the FabBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabBorderColorProperty = DependencyPropertyUtilities.Register("FabBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabBorderColor = (System.Windows.Media.Brush)v, "FabBorderColor"));

		/// <summary>
        /// Identifies the FabBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty FabBorderWidthProperty = DependencyPropertyUtilities.Register("FabBorderWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabBorderWidth = (double)v, "FabBorderWidth"));

		/// <summary>
        /// Identifies the FabCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty FabCornerRadiusProperty = DependencyPropertyUtilities.Register("FabCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabCornerRadius = (System.Windows.CornerRadius)v, "FabCornerRadius"));

		/// <summary>
        /// Identifies the FabDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("FabDisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabDisabledBackgroundColor = (System.Windows.Media.Brush)v, "FabDisabledBackgroundColor"));

		/// <summary>
        /// Identifies the FabDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabDisabledBorderColorProperty = DependencyPropertyUtilities.Register("FabDisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabDisabledBorderColor = (System.Windows.Media.Brush)v, "FabDisabledBorderColor"));

		/// <summary>
        /// Identifies the FabDisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FabDisabledElevationProperty = DependencyPropertyUtilities.Register("FabDisabledElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabDisabledElevation = (int)v, "FabDisabledElevation"));

		/// <summary>
        /// Identifies the FabDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabDisabledTextColorProperty = DependencyPropertyUtilities.Register("FabDisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabDisabledTextColor = (System.Windows.Media.Brush)v, "FabDisabledTextColor"));

		/// <summary>
        /// Identifies the FabFocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabFocusBackgroundColorProperty = DependencyPropertyUtilities.Register("FabFocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabFocusBackgroundColor = (System.Windows.Media.Brush)v, "FabFocusBackgroundColor"));

		/// <summary>
        /// Identifies the FabFocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FabFocusElevationProperty = DependencyPropertyUtilities.Register("FabFocusElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabFocusElevation = (int)v, "FabFocusElevation"));

		/// <summary>
        /// Identifies the FabFocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabFocusTextColorProperty = DependencyPropertyUtilities.Register("FabFocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabFocusTextColor = (System.Windows.Media.Brush)v, "FabFocusTextColor"));

		/// <summary>
        /// Identifies the FabHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("FabHoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabHoverBackgroundColor = (System.Windows.Media.Brush)v, "FabHoverBackgroundColor"));

		/// <summary>
        /// Identifies the FabHoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FabHoverElevationProperty = DependencyPropertyUtilities.Register("FabHoverElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabHoverElevation = (int)v, "FabHoverElevation"));

		/// <summary>
        /// Identifies the FabHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabHoverTextColorProperty = DependencyPropertyUtilities.Register("FabHoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabHoverTextColor = (System.Windows.Media.Brush)v, "FabHoverTextColor"));

		/// <summary>
        /// Identifies the FabRestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FabRestingElevationProperty = DependencyPropertyUtilities.Register("FabRestingElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabRestingElevation = (int)v, "FabRestingElevation"));

		/// <summary>
        /// Identifies the FabRippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabRippleColorProperty = DependencyPropertyUtilities.Register("FabRippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabRippleColor = (System.Windows.Media.Brush)v, "FabRippleColor"));

		/// <summary>
        /// Identifies the FabTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FabTextColorProperty = DependencyPropertyUtilities.Register("FabTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FabTextColor = (System.Windows.Media.Brush)v, "FabTextColor"));

		/// <summary>
        /// Identifies the FillAvailableSpace dependency property.
        /// </summary>
        public static readonly DependencyProperty FillAvailableSpaceProperty = DependencyPropertyUtilities.Register("FillAvailableSpace", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FillAvailableSpace = (bool)v, "FillAvailableSpace"));

		/// <summary>
        /// Identifies the FlatBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatBackgroundColor = (System.Windows.Media.Brush)v, "FlatBackgroundColor"));

		/// <summary>
        /// Identifies the FlatBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatBorderColorProperty = DependencyPropertyUtilities.Register("FlatBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatBorderColor = (System.Windows.Media.Brush)v, "FlatBorderColor"));

		/// <summary>
        /// Identifies the FlatBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatBorderWidthProperty = DependencyPropertyUtilities.Register("FlatBorderWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatBorderWidth = (double)v, "FlatBorderWidth"));

		/// <summary>
        /// Identifies the FlatCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatCornerRadiusProperty = DependencyPropertyUtilities.Register("FlatCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatCornerRadius = (System.Windows.CornerRadius)v, "FlatCornerRadius"));

		/// <summary>
        /// Identifies the FlatDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatDisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatDisabledBackgroundColor = (System.Windows.Media.Brush)v, "FlatDisabledBackgroundColor"));

		/// <summary>
        /// Identifies the FlatDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatDisabledBorderColorProperty = DependencyPropertyUtilities.Register("FlatDisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatDisabledBorderColor = (System.Windows.Media.Brush)v, "FlatDisabledBorderColor"));

		/// <summary>
        /// Identifies the FlatDisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatDisabledElevationProperty = DependencyPropertyUtilities.Register("FlatDisabledElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatDisabledElevation = (int)v, "FlatDisabledElevation"));

		/// <summary>
        /// Identifies the FlatDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatDisabledTextColorProperty = DependencyPropertyUtilities.Register("FlatDisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatDisabledTextColor = (System.Windows.Media.Brush)v, "FlatDisabledTextColor"));

		/// <summary>
        /// Identifies the FlatFocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatFocusBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatFocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatFocusBackgroundColor = (System.Windows.Media.Brush)v, "FlatFocusBackgroundColor"));

		/// <summary>
        /// Identifies the FlatFocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatFocusElevationProperty = DependencyPropertyUtilities.Register("FlatFocusElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatFocusElevation = (int)v, "FlatFocusElevation"));

		/// <summary>
        /// Identifies the FlatFocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatFocusTextColorProperty = DependencyPropertyUtilities.Register("FlatFocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatFocusTextColor = (System.Windows.Media.Brush)v, "FlatFocusTextColor"));

		/// <summary>
        /// Identifies the FlatHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatHoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatHoverBackgroundColor = (System.Windows.Media.Brush)v, "FlatHoverBackgroundColor"));

		/// <summary>
        /// Identifies the FlatHoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatHoverElevationProperty = DependencyPropertyUtilities.Register("FlatHoverElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatHoverElevation = (int)v, "FlatHoverElevation"));

		/// <summary>
        /// Identifies the FlatHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatHoverTextColorProperty = DependencyPropertyUtilities.Register("FlatHoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatHoverTextColor = (System.Windows.Media.Brush)v, "FlatHoverTextColor"));

		/// <summary>
        /// Identifies the FlatRestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatRestingElevationProperty = DependencyPropertyUtilities.Register("FlatRestingElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatRestingElevation = (int)v, "FlatRestingElevation"));

		/// <summary>
        /// Identifies the FlatRippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatRippleColorProperty = DependencyPropertyUtilities.Register("FlatRippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatRippleColor = (System.Windows.Media.Brush)v, "FlatRippleColor"));

		/// <summary>
        /// Identifies the FlatTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FlatTextColorProperty = DependencyPropertyUtilities.Register("FlatTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FlatTextColor = (System.Windows.Media.Brush)v, "FlatTextColor"));

		/// <summary>
        /// Identifies the FocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FocusBackgroundColorProperty = DependencyPropertyUtilities.Register("FocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FocusBackgroundColor = (System.Windows.Media.Brush)v, "FocusBackgroundColor"));

		/// <summary>
        /// Identifies the FocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty FocusElevationProperty = DependencyPropertyUtilities.Register("FocusElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FocusElevation = (int)v, "FocusElevation"));

		/// <summary>
        /// Identifies the FocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty FocusTextColorProperty = DependencyPropertyUtilities.Register("FocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.FocusTextColor = (System.Windows.Media.Brush)v, "FocusTextColor"));

		/// <summary>
        /// Identifies the FontFamily dependency property.
        /// </summary>
        public static readonly DependencyProperty FontFamilyProperty = DependencyPropertyUtilities.Register("FontFamily", typeof(System.Windows.Media.FontFamily), typeof(XamButton), new System.Windows.Media.FontFamily("Verdana"), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = Infragistics.FontUtil.SetFontFamily(c.Implementation.TextStyle, (System.Windows.Media.FontFamily)v, 13d, System.Windows.FontWeights.Normal, System.Windows.FontStyles.Normal); }, "TextStyle"));

		/// <summary>
        /// Identifies the FontSize dependency property.
        /// </summary>
        public static readonly DependencyProperty FontSizeProperty = DependencyPropertyUtilities.Register("FontSize", typeof(double), typeof(XamButton), 13d, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = Infragistics.FontUtil.SetFontSize(c.Implementation.TextStyle, (double)v, "Verdana", System.Windows.FontWeights.Normal, System.Windows.FontStyles.Normal); }, "TextStyle"));

		/// <summary>
        /// Identifies the FontStyle dependency property.
        /// </summary>
        public static readonly DependencyProperty FontStyleProperty = DependencyPropertyUtilities.Register("FontStyle", typeof(System.Windows.FontStyle), typeof(XamButton), System.Windows.FontStyles.Normal, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = Infragistics.FontUtil.SetFontStyle(c.Implementation.TextStyle, (System.Windows.FontStyle)v, "Verdana", 13d, System.Windows.FontWeights.Normal); }, "TextStyle"));

		/// <summary>
        /// Identifies the FontWeight dependency property.
        /// </summary>
        public static readonly DependencyProperty FontWeightProperty = DependencyPropertyUtilities.Register("FontWeight", typeof(System.Windows.FontWeight), typeof(XamButton), System.Windows.FontWeights.Normal, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => { c.Implementation.TextStyle = Infragistics.FontUtil.SetFontWeight(c.Implementation.TextStyle, (System.Windows.FontWeight)v, "Verdana", 13d, System.Windows.FontStyles.Normal); }, "TextStyle"));

		/// <summary>
        /// Identifies the HoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty HoverBackgroundColorProperty = DependencyPropertyUtilities.Register("HoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.HoverBackgroundColor = (System.Windows.Media.Brush)v, "HoverBackgroundColor"));

		/// <summary>
        /// Identifies the HoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty HoverElevationProperty = DependencyPropertyUtilities.Register("HoverElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.HoverElevation = (int)v, "HoverElevation"));

		/// <summary>
        /// Identifies the HoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty HoverTextColorProperty = DependencyPropertyUtilities.Register("HoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.HoverTextColor = (System.Windows.Media.Brush)v, "HoverTextColor"));

		/// <summary>
        /// Identifies the IconBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconBackgroundColorProperty = DependencyPropertyUtilities.Register("IconBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconBackgroundColor = (System.Windows.Media.Brush)v, "IconBackgroundColor"));

		/// <summary>
        /// Identifies the IconBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconBorderColorProperty = DependencyPropertyUtilities.Register("IconBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconBorderColor = (System.Windows.Media.Brush)v, "IconBorderColor"));

		/// <summary>
        /// Identifies the IconBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty IconBorderWidthProperty = DependencyPropertyUtilities.Register("IconBorderWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconBorderWidth = (double)v, "IconBorderWidth"));

		/// <summary>
        /// Identifies the IconCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty IconCornerRadiusProperty = DependencyPropertyUtilities.Register("IconCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconCornerRadius = (System.Windows.CornerRadius)v, "IconCornerRadius"));

		/// <summary>
        /// Identifies the IconDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("IconDisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconDisabledBackgroundColor = (System.Windows.Media.Brush)v, "IconDisabledBackgroundColor"));

		/// <summary>
        /// Identifies the IconDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconDisabledBorderColorProperty = DependencyPropertyUtilities.Register("IconDisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconDisabledBorderColor = (System.Windows.Media.Brush)v, "IconDisabledBorderColor"));

		/// <summary>
        /// Identifies the IconDisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty IconDisabledElevationProperty = DependencyPropertyUtilities.Register("IconDisabledElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconDisabledElevation = (int)v, "IconDisabledElevation"));

		/// <summary>
        /// Identifies the IconDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconDisabledTextColorProperty = DependencyPropertyUtilities.Register("IconDisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconDisabledTextColor = (System.Windows.Media.Brush)v, "IconDisabledTextColor"));

		/// <summary>
        /// Identifies the IconFocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconFocusBackgroundColorProperty = DependencyPropertyUtilities.Register("IconFocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconFocusBackgroundColor = (System.Windows.Media.Brush)v, "IconFocusBackgroundColor"));

		/// <summary>
        /// Identifies the IconFocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty IconFocusElevationProperty = DependencyPropertyUtilities.Register("IconFocusElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconFocusElevation = (int)v, "IconFocusElevation"));

		/// <summary>
        /// Identifies the IconFocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconFocusTextColorProperty = DependencyPropertyUtilities.Register("IconFocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconFocusTextColor = (System.Windows.Media.Brush)v, "IconFocusTextColor"));

		/// <summary>
        /// Identifies the IconHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("IconHoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconHoverBackgroundColor = (System.Windows.Media.Brush)v, "IconHoverBackgroundColor"));

		/// <summary>
        /// Identifies the IconHoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty IconHoverElevationProperty = DependencyPropertyUtilities.Register("IconHoverElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconHoverElevation = (int)v, "IconHoverElevation"));

		/// <summary>
        /// Identifies the IconHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconHoverTextColorProperty = DependencyPropertyUtilities.Register("IconHoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconHoverTextColor = (System.Windows.Media.Brush)v, "IconHoverTextColor"));

		/// <summary>
        /// Identifies the IconRestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty IconRestingElevationProperty = DependencyPropertyUtilities.Register("IconRestingElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconRestingElevation = (int)v, "IconRestingElevation"));

		/// <summary>
        /// Identifies the IconRippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconRippleColorProperty = DependencyPropertyUtilities.Register("IconRippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconRippleColor = (System.Windows.Media.Brush)v, "IconRippleColor"));

		/// <summary>
        /// Identifies the IconTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty IconTextColorProperty = DependencyPropertyUtilities.Register("IconTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IconTextColor = (System.Windows.Media.Brush)v, "IconTextColor"));

		/// <summary>
        /// Identifies the IsDisabled dependency property.
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled"));

		/// <summary>
        /// Identifies the IsFocused dependency property.
        /// </summary>
        public static readonly DependencyProperty IsFocusedProperty = DependencyPropertyUtilities.Register("IsFocused", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IsFocused = (bool)v, "IsFocused"));

		/// <summary>
        /// Identifies the IsFocusStyleEnabled dependency property.
        /// </summary>
        public static readonly DependencyProperty IsFocusStyleEnabledProperty = DependencyPropertyUtilities.Register("IsFocusStyleEnabled", typeof(bool), typeof(XamButton), true, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IsFocusStyleEnabled = (bool)v, "IsFocusStyleEnabled"));

		/// <summary>
        /// Identifies the IsHover dependency property.
        /// </summary>
        public static readonly DependencyProperty IsHoverProperty = DependencyPropertyUtilities.Register("IsHover", typeof(bool), typeof(XamButton), false, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.IsHover = (bool)v, "IsHover"));

		/// <summary>
        /// Identifies the MinHeight dependency property.
        /// </summary>
        public static readonly DependencyProperty MinHeightProperty = DependencyPropertyUtilities.Register("MinHeight", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.MinHeight = (double)v, "MinHeight"));

		/// <summary>
        /// Identifies the MinWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty MinWidthProperty = DependencyPropertyUtilities.Register("MinWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.MinWidth = (double)v, "MinWidth"));

		/// <summary>
        /// Identifies the OutlinedBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedBackgroundColor"));

		/// <summary>
        /// Identifies the OutlinedBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedBorderColorProperty = DependencyPropertyUtilities.Register("OutlinedBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedBorderColor = (System.Windows.Media.Brush)v, "OutlinedBorderColor"));

		/// <summary>
        /// Identifies the OutlinedBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedBorderWidthProperty = DependencyPropertyUtilities.Register("OutlinedBorderWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedBorderWidth = (double)v, "OutlinedBorderWidth"));

		/// <summary>
        /// Identifies the OutlinedCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedCornerRadiusProperty = DependencyPropertyUtilities.Register("OutlinedCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedCornerRadius = (System.Windows.CornerRadius)v, "OutlinedCornerRadius"));

		/// <summary>
        /// Identifies the OutlinedDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedDisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedDisabledBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedDisabledBackgroundColor"));

		/// <summary>
        /// Identifies the OutlinedDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedDisabledBorderColorProperty = DependencyPropertyUtilities.Register("OutlinedDisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedDisabledBorderColor = (System.Windows.Media.Brush)v, "OutlinedDisabledBorderColor"));

		/// <summary>
        /// Identifies the OutlinedDisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedDisabledElevationProperty = DependencyPropertyUtilities.Register("OutlinedDisabledElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedDisabledElevation = (int)v, "OutlinedDisabledElevation"));

		/// <summary>
        /// Identifies the OutlinedDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedDisabledTextColorProperty = DependencyPropertyUtilities.Register("OutlinedDisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedDisabledTextColor = (System.Windows.Media.Brush)v, "OutlinedDisabledTextColor"));

		/// <summary>
        /// Identifies the OutlinedFocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedFocusBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedFocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedFocusBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedFocusBackgroundColor"));

		/// <summary>
        /// Identifies the OutlinedFocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedFocusElevationProperty = DependencyPropertyUtilities.Register("OutlinedFocusElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedFocusElevation = (int)v, "OutlinedFocusElevation"));

		/// <summary>
        /// Identifies the OutlinedFocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedFocusTextColorProperty = DependencyPropertyUtilities.Register("OutlinedFocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedFocusTextColor = (System.Windows.Media.Brush)v, "OutlinedFocusTextColor"));

		/// <summary>
        /// Identifies the OutlinedHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedHoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedHoverBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedHoverBackgroundColor"));

		/// <summary>
        /// Identifies the OutlinedHoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedHoverElevationProperty = DependencyPropertyUtilities.Register("OutlinedHoverElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedHoverElevation = (int)v, "OutlinedHoverElevation"));

		/// <summary>
        /// Identifies the OutlinedHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedHoverTextColorProperty = DependencyPropertyUtilities.Register("OutlinedHoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedHoverTextColor = (System.Windows.Media.Brush)v, "OutlinedHoverTextColor"));

		/// <summary>
        /// Identifies the OutlinedRestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedRestingElevationProperty = DependencyPropertyUtilities.Register("OutlinedRestingElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedRestingElevation = (int)v, "OutlinedRestingElevation"));

		/// <summary>
        /// Identifies the OutlinedRippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedRippleColorProperty = DependencyPropertyUtilities.Register("OutlinedRippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedRippleColor = (System.Windows.Media.Brush)v, "OutlinedRippleColor"));

		/// <summary>
        /// Identifies the OutlinedTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty OutlinedTextColorProperty = DependencyPropertyUtilities.Register("OutlinedTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.OutlinedTextColor = (System.Windows.Media.Brush)v, "OutlinedTextColor"));

		/// <summary>
        /// Identifies the RaisedBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedBackgroundColorProperty = DependencyPropertyUtilities.Register("RaisedBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedBackgroundColor = (System.Windows.Media.Brush)v, "RaisedBackgroundColor"));

		/// <summary>
        /// Identifies the RaisedBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedBorderColorProperty = DependencyPropertyUtilities.Register("RaisedBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedBorderColor = (System.Windows.Media.Brush)v, "RaisedBorderColor"));

		/// <summary>
        /// Identifies the RaisedBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedBorderWidthProperty = DependencyPropertyUtilities.Register("RaisedBorderWidth", typeof(double), typeof(XamButton), double.NaN, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedBorderWidth = (double)v, "RaisedBorderWidth"));

		/// <summary>
        /// Identifies the RaisedCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedCornerRadiusProperty = DependencyPropertyUtilities.Register("RaisedCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamButton), new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN), (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedCornerRadius = (System.Windows.CornerRadius)v, "RaisedCornerRadius"));

		/// <summary>
        /// Identifies the RaisedDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("RaisedDisabledBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedDisabledBackgroundColor = (System.Windows.Media.Brush)v, "RaisedDisabledBackgroundColor"));

		/// <summary>
        /// Identifies the RaisedDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedDisabledBorderColorProperty = DependencyPropertyUtilities.Register("RaisedDisabledBorderColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedDisabledBorderColor = (System.Windows.Media.Brush)v, "RaisedDisabledBorderColor"));

		/// <summary>
        /// Identifies the RaisedDisabledElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedDisabledElevationProperty = DependencyPropertyUtilities.Register("RaisedDisabledElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedDisabledElevation = (int)v, "RaisedDisabledElevation"));

		/// <summary>
        /// Identifies the RaisedDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedDisabledTextColorProperty = DependencyPropertyUtilities.Register("RaisedDisabledTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedDisabledTextColor = (System.Windows.Media.Brush)v, "RaisedDisabledTextColor"));

		/// <summary>
        /// Identifies the RaisedFocusBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedFocusBackgroundColorProperty = DependencyPropertyUtilities.Register("RaisedFocusBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedFocusBackgroundColor = (System.Windows.Media.Brush)v, "RaisedFocusBackgroundColor"));

		/// <summary>
        /// Identifies the RaisedFocusElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedFocusElevationProperty = DependencyPropertyUtilities.Register("RaisedFocusElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedFocusElevation = (int)v, "RaisedFocusElevation"));

		/// <summary>
        /// Identifies the RaisedFocusTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedFocusTextColorProperty = DependencyPropertyUtilities.Register("RaisedFocusTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedFocusTextColor = (System.Windows.Media.Brush)v, "RaisedFocusTextColor"));

		/// <summary>
        /// Identifies the RaisedHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("RaisedHoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedHoverBackgroundColor = (System.Windows.Media.Brush)v, "RaisedHoverBackgroundColor"));

		/// <summary>
        /// Identifies the RaisedHoverElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedHoverElevationProperty = DependencyPropertyUtilities.Register("RaisedHoverElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedHoverElevation = (int)v, "RaisedHoverElevation"));

		/// <summary>
        /// Identifies the RaisedHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedHoverTextColorProperty = DependencyPropertyUtilities.Register("RaisedHoverTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedHoverTextColor = (System.Windows.Media.Brush)v, "RaisedHoverTextColor"));

		/// <summary>
        /// Identifies the RaisedRestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedRestingElevationProperty = DependencyPropertyUtilities.Register("RaisedRestingElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedRestingElevation = (int)v, "RaisedRestingElevation"));

		/// <summary>
        /// Identifies the RaisedRippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedRippleColorProperty = DependencyPropertyUtilities.Register("RaisedRippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedRippleColor = (System.Windows.Media.Brush)v, "RaisedRippleColor"));

		/// <summary>
        /// Identifies the RaisedTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RaisedTextColorProperty = DependencyPropertyUtilities.Register("RaisedTextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RaisedTextColor = (System.Windows.Media.Brush)v, "RaisedTextColor"));

		/// <summary>
        /// Identifies the RestingElevation dependency property.
        /// </summary>
        public static readonly DependencyProperty RestingElevationProperty = DependencyPropertyUtilities.Register("RestingElevation", typeof(int), typeof(XamButton), -1, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RestingElevation = (int)v, "RestingElevation"));

		/// <summary>
        /// Identifies the RippleColor dependency property.
        /// </summary>
        public static readonly DependencyProperty RippleColorProperty = DependencyPropertyUtilities.Register("RippleColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.RippleColor = (System.Windows.Media.Brush)v, "RippleColor"));

		/// <summary>
        /// Identifies the TextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty TextColorProperty = DependencyPropertyUtilities.Register("TextColor", typeof(System.Windows.Media.Brush), typeof(XamButton), null, (d, e) => SetInnerProperty((XamButton)d, e.NewValue, (c, v) => c.Implementation.TextColor = (System.Windows.Media.Brush)v, "TextColor"));

    }
}
