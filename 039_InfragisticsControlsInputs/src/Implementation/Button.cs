/*
 * Holds the styling state behind a button model: theme defaults for each of five display styles,
 * the values currently in effect, and override slots a caller can set. The Default fields are read
 * through Resolver from the static _initialTheme while each instance is built. There are 17 per
 * style across Raised, Flat, Outlined, Icon and Fab, plus 4 shared, so 5 × 17 + 4 = 89 lookups per
 * new Button. The _actual fields start from ThemeResolver results for the Raised style at
 * Comfortable density, and override fields start at -1 or NaN. The constructor pairs the model
 * with a new ButtonView and initializes it, and OnPropertyChanged notifies listeners and then
 * passes the old and new values to PropertyUpdatedOverride.
 */
using Infragistics.AutomationPeers;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Theming.Implementation;
using System.ComponentModel;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Media;
using System.Windows.Controls;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.Windows.Automation.Peers;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Controls;
using Infragistics.Controls.Inputs;
using Infragistics.Windows.Buttons;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Members

        /// <summary>
        /// The three shadow brushes and the elevation mode are looked up by key alone, with no
        /// ButtonDisplayStyle, so every style shares them. These are instance field initializers,
        /// which C# only lets refer to static members, so _initialTheme and Resolver are static.
        /// They run for each new Button before the constructor body.
        /// </summary>
        internal Brush DefaultUmbraShadowColor = Resolver.GetBrushValue(_initialTheme, "UmbraShadowColor");
        internal Brush DefaultPenumbraShadowColor = Resolver.GetBrushValue(_initialTheme, "PenumbraShadowColor");
        internal Brush DefaultAmbientShadowColor = Resolver.GetBrushValue(_initialTheme, "AmbientShadowColor");
        /// <summary>
        /// Each value type has its own lookup on Resolver: brushes, ints, doubles, corner radii,
        /// and here the elevation mode.
        /// </summary>
        internal ElevationMode DefaultElevationMode = Resolver.GetElevationMode(_initialTheme, "ElevationMode");

        // Raised
        internal Brush DefaultRaisedDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
        /// <summary>
        /// The Raised group sets the key list that Flat, Outlined, Icon and Fab repeat below, with
        /// only the ButtonDisplayStyle argument changing. A new key needs a field in each of the
        /// five groups to keep them parallel.
        /// </summary>
        internal Brush DefaultRaisedDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledBorderColor");
        internal Brush DefaultRaisedDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledTextColor");
        /// <summary>
        /// Four elevation values per style cover the disabled, resting, hover and focus states;
        /// they are ints, unlike the brush entries around them.
        /// </summary>
        internal int DefaultRaisedDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledElevation");
        internal int DefaultRaisedRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "RestingElevation");
        internal int DefaultRaisedHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverElevation");
        internal int DefaultRaisedFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusElevation");
        internal Brush DefaultRaisedBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "BorderColor");
        internal Brush DefaultRaisedRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "RippleColor");
        /// <summary>
        /// Corner radius is the one per-style lookup that also takes a density, and these defaults
        /// are always read at Comfortable, whatever density is applied later.
        /// </summary>
        internal CornerRadius DefaultRaisedCornerRadius = Resolver.GetCornerRadius(_initialTheme, ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Raised, "CornerRadius");
        /// <summary>
        /// Border width is the only double-valued key in each style group.
        /// </summary>
        internal double DefaultRaisedBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Raised, "BorderWidth");
        internal Brush DefaultRaisedBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "BackgroundColor");
        internal Brush DefaultRaisedTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "TextColor");
        internal Brush DefaultRaisedHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverTextColor");
        internal Brush DefaultRaisedHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
        internal Brush DefaultRaisedFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
        internal Brush DefaultRaisedFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusTextColor");

        // Flat
        internal Brush DefaultFlatDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
        /// <summary>
        /// Flat uses the same 17 keys as Raised, in the same order, read with
        /// ButtonDisplayStyle.Flat.
        /// </summary>
        internal Brush DefaultFlatDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
        internal Brush DefaultFlatDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledTextColor");
        internal int DefaultFlatDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledElevation");
        internal int DefaultFlatRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "RestingElevation");
        internal int DefaultFlatHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverElevation");
        internal int DefaultFlatFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusElevation");
        internal Brush DefaultFlatBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderColor");
        internal Brush DefaultFlatRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "RippleColor");
        /// <summary>
        /// As with Raised, the Flat radius is read at Comfortable density.
        /// </summary>
        internal CornerRadius DefaultFlatCornerRadius = Resolver.GetCornerRadius(_initialTheme, ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Flat, "CornerRadius");
        internal double DefaultFlatBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderWidth");
        internal Brush DefaultFlatBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BackgroundColor");

        internal Brush DefaultFlatTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "TextColor");
        
        internal Brush DefaultFlatHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverTextColor");
        internal Brush DefaultFlatHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
        internal Brush DefaultFlatFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusBackgroundColor");
        internal Brush DefaultFlatFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusTextColor");

        // Outlined
        internal Brush DefaultOutlinedDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
        /// <summary>
        /// Outlined repeats the Raised key list with ButtonDisplayStyle.Outlined.
        /// </summary>
        internal Brush DefaultOutlinedDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
        internal Brush DefaultOutlinedDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledTextColor");
        internal int DefaultOutlinedDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledElevation");
        internal int DefaultOutlinedRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "RestingElevation");
        internal int DefaultOutlinedHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverElevation");
        internal int DefaultOutlinedFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusElevation");
        internal Brush DefaultOutlinedBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderColor");
        internal Brush DefaultOutlinedRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "RippleColor");
        internal CornerRadius DefaultOutlinedCornerRadius = Resolver.GetCornerRadius(_initialTheme, ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Outlined, "CornerRadius");
        internal double DefaultOutlinedBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderWidth");
        internal Brush DefaultOutlinedBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BackgroundColor");
        
        internal Brush DefaultOutlinedTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "TextColor");
        internal Brush DefaultOutlinedHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverTextColor");
        internal Brush DefaultOutlinedHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
        internal Brush DefaultOutlinedFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusBackgroundColor");
        internal Brush DefaultOutlinedFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusTextColor");

        // Icon
        internal Brush DefaultIconDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledBackgroundColor");
        /// <summary>
        /// Icon repeats the Raised key list with ButtonDisplayStyle.Icon.
        /// </summary>
        internal Brush DefaultIconDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledBorderColor");
        internal Brush DefaultIconDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledTextColor");
        internal int DefaultIconDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledElevation");
        internal int DefaultIconRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "RestingElevation");
        internal int DefaultIconHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverElevation");
        internal int DefaultIconFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusElevation");
        internal Brush DefaultIconBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "BorderColor");
        internal Brush DefaultIconRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "RippleColor");
        /// <summary>
        /// The Icon radius, like every other style's, is read at Comfortable density.
        /// </summary>
        internal CornerRadius DefaultIconCornerRadius = Resolver.GetCornerRadius(_initialTheme, ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Icon, "CornerRadius");
        internal double DefaultIconBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Icon, "BorderWidth");
        internal Brush DefaultIconBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "BackgroundColor");

        internal Brush DefaultIconTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "TextColor");
        internal Brush DefaultIconHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverTextColor");
        internal Brush DefaultIconHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverBackgroundColor");
        internal Brush DefaultIconFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusBackgroundColor");
        internal Brush DefaultIconFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusTextColor");

        // Fab
        internal Brush DefaultFabDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledBackgroundColor");
        /// <summary>
        /// Fab repeats the Raised key list with ButtonDisplayStyle.Fab, completing the five
        /// per-style groups.
        /// </summary>
        internal Brush DefaultFabDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledBorderColor");
        internal Brush DefaultFabDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledTextColor");
        internal int DefaultFabDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledElevation");
        internal int DefaultFabRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "RestingElevation");
        internal int DefaultFabHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverElevation");
        internal int DefaultFabFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusElevation");
        internal Brush DefaultFabBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "BorderColor");
        internal Brush DefaultFabRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "RippleColor");
        internal CornerRadius DefaultFabCornerRadius = Resolver.GetCornerRadius(_initialTheme, ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Fab, "CornerRadius");
        internal double DefaultFabBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Fab, "BorderWidth");
        internal Brush DefaultFabBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "BackgroundColor");

        internal Brush DefaultFabTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "TextColor");
        internal Brush DefaultFabHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverTextColor");
        internal Brush DefaultFabHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverBackgroundColor");
        internal Brush DefaultFabFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusBackgroundColor");
        internal Brush DefaultFabFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusTextColor");

        /// <summary>
        /// The minimum sizes start at NaN, not zero. NaN compares unequal to every value, itself
        /// included, so a test for this state must use double.IsNaN, and any arithmetic with it
        /// yields NaN.
        /// </summary>
        private double _minWidth = double.NaN;
        private double _minHeight = double.NaN;
        /// <summary>
        /// The density in effect starts at Comfortable, the same density every corner-radius lookup
        /// in this class uses.
        /// </summary>
        private ControlDisplayDensity _actualDensity = ControlDisplayDensity.Comfortable;
        /// <summary>
        /// The _actual fields hold the values in effect and are seeded through ThemeResolver rather
        /// than Resolver. Each style-specific one uses the Raised keys, so a new button starts out
        /// with Raised styling. There are 21 of them, covering most keys of one style plus the
        /// shared shadow and elevation-mode values.
        /// </summary>
        private Brush _actualBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BorderColor");
        /// <summary>
        /// The shadow brushes here and the elevation mode below are resolved without a style, like
        /// the shared Default shadow fields at the top.
        /// </summary>
        private Brush _actualUmbraShadowColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "UmbraShadowColor");
        private Brush _actualPenumbraShadowColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "PenumbraShadowColor");
        private Brush _actualAmbientShadowColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "AmbientShadowColor");
        /// <summary>
        /// Only three state elevations are seeded here; the disabled elevation follows with the
        /// other disabled values.
        /// </summary>
        private int _actualRestingElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "RestingElevation");
        private int _actualFocusElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusElevation");
        private int _actualHoverElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverElevation");
        private Brush _actualRippleColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "RippleColor");
        /// <summary>
        /// Resolved at Comfortable density, which matches the starting value of _actualDensity.
        /// </summary>
        private CornerRadius _actualCornerRadius = ThemeResolver.ResolveCornerRadius(_initialTheme, ControlDisplayDensity.Comfortable, Resolver, ButtonDisplayStyle.Raised, "CornerRadius");
        private Brush _actualBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BackgroundColor");
        /// <summary>
        /// The disabled background, border, text and elevation are seeded as a group, all from the
        /// Raised keys.
        /// </summary>
        private Brush _actualDisabledBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
        private Brush _actualDisabledBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledBorderColor");
        private Brush _actualDisabledTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledTextColor");
        private int _actualDisabledElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledElevation");
        /// <summary>
        /// The elevation mode takes no style argument, so it is the same whichever style the button
        /// starts in.
        /// </summary>
        private ElevationMode _actualElevationMode = ThemeResolver.ResolveElevationMode(_initialTheme, Resolver, "ElevationMode");
        
        /// <summary>
        /// The text color in effect starts from the Raised TextColor key, like the Raised default
        /// text field.
        /// </summary>
        private Brush _actualTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "TextColor");
        
        /// <summary>
        /// The hover and focus text and background brushes are seeded separately from the resting
        /// ones, so each state has its own starting brush.
        /// </summary>
        private Brush _actualHoverTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverTextColor");
        private Brush _actualFocusBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
        private Brush _actualFocusTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusTextColor");

        private Brush _actualHoverBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
        
        /// <summary>
        /// Border width is the one double among the _actual fields.
        /// </summary>
        private double _actualBorderWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BorderWidth");
        
        /// <summary>
        /// Override slots come in groups of six: four elevations, a border width and a corner
        /// radius. There is a group for each of Raised, Flat, Outlined, Fab and Icon, plus one
        /// group with no style prefix. Elevations start at -1 and widths and radii at NaN, not at
        /// the resolved theme values held above.
        /// </summary>
        private int _raisedDisabledElevation = -1;
        private int _raisedRestingElevation = -1;
        private int _raisedHoverElevation = -1;
        private int _raisedFocusElevation = -1;
        private double _raisedBorderWidth = double.NaN;
        /// <summary>
        /// All four corners start as NaN, one value for each corner of the radius.
        /// </summary>
        private CornerRadius _raisedCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);

        /// <summary>
        /// The Flat override group has the same six members and starting values as the Raised
        /// group.
        /// </summary>
        private int _flatDisabledElevation = -1;
        private int _flatRestingElevation = -1;
        private int _flatHoverElevation = -1;
        private int _flatFocusElevation = -1;
        private double _flatBorderWidth = double.NaN;
        private CornerRadius _flatCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
        
        /// <summary>
        /// This group has no style prefix, unlike the five around it, and uses the same -1 and NaN
        /// starting values.
        /// </summary>
        private int _disabledElevation = -1;
        private int _restingElevation = -1;
        private int _hoverElevation = -1;
        private int _focusElevation = -1;
        /// <summary>
        /// Like the other width slots, this starts at NaN, so a check on it needs double.IsNaN
        /// rather than ==.
        /// </summary>
        private double _borderWidth = double.NaN;
        private CornerRadius _cornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);

        /// <summary>
        /// The Outlined override group has the same six members and starting values.
        /// </summary>
        private int _outlinedDisabledElevation = -1;
        private int _outlinedRestingElevation = -1;
        private int _outlinedHoverElevation = -1;
        private int _outlinedFocusElevation = -1;
        private double _outlinedBorderWidth = double.NaN;
        private CornerRadius _outlinedCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);

        /// <summary>
        /// The Fab override group has the same six members and starting values.
        /// </summary>
        private int _fabDisabledElevation = -1;
        private int _fabRestingElevation = -1;
        private int _fabHoverElevation = -1;
        private int _fabFocusElevation = -1;
        private double _fabBorderWidth = double.NaN;
        private CornerRadius _fabCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
        
        /// <summary>
        /// The Icon override group has the same six members and starting values.
        /// </summary>
        private int _iconDisabledElevation = -1;
        private int _iconRestingElevation = -1;
        private int _iconHoverElevation = -1;
        private int _iconFocusElevation = -1;
        private double _iconBorderWidth = double.NaN;
        private CornerRadius _iconCornerRadius = new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN);
    
        /// <summary>
        /// Focus styling starts out enabled.
        /// </summary>
        private bool _isFocusStyleEnabled = true;
        /// <summary>
        /// Each side of the content padding starts at NaN, separately from the other three sides.
        /// </summary>
        private double _contentPaddingLeft = double.NaN;
        private double _contentPaddingTop = double.NaN;
        private double _contentPaddingRight = double.NaN;
        private double _contentPaddingBottom = double.NaN;
        /// <summary>
        /// Content starts centered on both axes.
        /// </summary>
        private HorizontalAlignment _horizontalContentAlignment = HorizontalAlignment.Center;
        private VerticalAlignment _verticalContentAlignment = VerticalAlignment.Center;

        /// <summary>
        /// Click tunneling starts out enabled.
        /// </summary>
        private bool _clickTunneling = true;

        /// <summary>
        /// Initializes a new instance of the <see cref="Button"/> class.
        /// </summary>
        public Button()
        {
			// The view is created and given this model before it is stored in View. That way, when
			// OnInit runs, the view can already reach the model through its Model property.
			var view = new ButtonView();
			view.Model = this;
			// View is typed as the IButtonView interface, so later calls go through that interface
			// rather than ButtonView itself.
			this.View = view;

			// OnInit runs last, after every field initializer has filled in the Default and
			// _actual values. Whatever the view reads from the model during initialization is
			// therefore already resolved.
			this.View.OnInit();
		}
		#endregion //Members

		#region Properties

		/// <summary>
		/// Gets or sets the view associated with this model.
		/// </summary>
		[DontObfuscate]
        protected internal IButtonView View { get; set; }

        /// <summary>
        /// Tag holds any object and is not read anywhere in this class.
        /// </summary>
        internal object Tag { get; set; }

        #endregion //Properties

        /// <summary>
        /// Raises the PropertyChanged event and forwards the change to the override hook.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            // With no subscribers the event is null, and invoking it would throw
            // NullReferenceException, so the call is skipped.
            if (PropertyChanged != null)
            {
                // Listeners receive only the property name; the old and new values go only to
                // PropertyUpdatedOverride.
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
            // The override hook runs after the event and runs whether or not anyone is subscribed,
            // so it sees every change that passes through here.
            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
    }
}
