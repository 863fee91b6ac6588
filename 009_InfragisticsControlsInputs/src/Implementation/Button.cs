/*
 * Holds the model side of a themed button: theme defaults for five display styles (Raised, Flat,
 * Outlined, Icon and Fab), working values that start from the Raised style, and per-style fields
 * that start at -1 or NaN. All of these are field initializers, so C# evaluates them in the order
 * written, and before the constructor body runs. The theme lookups are therefore finished before
 * the constructor builds a ButtonView, links it to this model and calls OnInit. A change is
 * reported in two steps by OnPropertyChanged: first the PropertyChanged event with the name only,
 * then PropertyUpdatedOverride with the name and both values.
 */
using Infragistics.Controls.Primitives.Implementation;
using Infragistics.Shared;
using Infragistics.Controls.Theming.Implementation;
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.ComponentModel;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// The three shadow brushes and the elevation mode are looked up without a display style,
        /// so one value serves every style. These lookups read _initialTheme and Resolver from
        /// instance field initializers, which C# allows only for static members. Both are therefore
        /// shared by every instance rather than set per button.
        /// </summary>
        internal System.Windows.Media.Brush DefaultUmbraShadowColor = Resolver.GetBrushValue(_initialTheme, "UmbraShadowColor");
        internal System.Windows.Media.Brush DefaultPenumbraShadowColor = Resolver.GetBrushValue(_initialTheme, "PenumbraShadowColor");
        internal System.Windows.Media.Brush DefaultAmbientShadowColor = Resolver.GetBrushValue(_initialTheme, "AmbientShadowColor");
        internal Infragistics.Controls.Theming.Implementation.ElevationMode DefaultElevationMode = Resolver.GetElevationMode(_initialTheme, "ElevationMode");
        /// <summary>
        /// From here on each display style gets the same run of seventeen keys, in the same order:
        /// three disabled brushes, four elevations (disabled, resting, hover, focus), border and
        /// ripple brushes, corner radius, border width, and the normal, hover and focus brushes.
        /// The Raised run comes first.
        /// </summary>
        internal System.Windows.Media.Brush DefaultRaisedDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
        internal System.Windows.Media.Brush DefaultRaisedDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledBorderColor");
        internal System.Windows.Media.Brush DefaultRaisedDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledTextColor");
        /// <summary>
        /// Elevations are read as integers, one for each interaction state. For example, the Raised
        /// style has four of them: disabled, resting, hover and focus.
        /// </summary>
        internal int DefaultRaisedDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledElevation");
        internal int DefaultRaisedRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "RestingElevation");
        internal int DefaultRaisedHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverElevation");
        internal int DefaultRaisedFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusElevation");
        internal System.Windows.Media.Brush DefaultRaisedBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "BorderColor");
        internal System.Windows.Media.Brush DefaultRaisedRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "RippleColor");
        /// <summary>
        /// Corner radius is the only key that also takes a density. Every style's default is read
        /// at Comfortable, the same density that _actualDensity starts with. These Default fields
        /// therefore hold the Comfortable radius for their style.
        /// </summary>
        internal System.Windows.CornerRadius DefaultRaisedCornerRadius = Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Raised, "CornerRadius");
        /// <summary>
        /// Border width is the only key read as a double, which fits the double and NaN convention
        /// of the per-style width fields further down.
        /// </summary>
        internal double DefaultRaisedBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Raised, "BorderWidth");
        internal System.Windows.Media.Brush DefaultRaisedBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "BackgroundColor");
        internal System.Windows.Media.Brush DefaultRaisedTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "TextColor");
        internal System.Windows.Media.Brush DefaultRaisedHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverTextColor");
        internal System.Windows.Media.Brush DefaultRaisedHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
        internal System.Windows.Media.Brush DefaultRaisedFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
        internal System.Windows.Media.Brush DefaultRaisedFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusTextColor");
        /// <summary>
        /// The Flat run uses the same seventeen keys as Raised, with ButtonDisplayStyle.Flat passed
        /// to every lookup.
        /// </summary>
        internal System.Windows.Media.Brush DefaultFlatDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
        internal System.Windows.Media.Brush DefaultFlatDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
        internal System.Windows.Media.Brush DefaultFlatDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledTextColor");
        internal int DefaultFlatDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledElevation");
        internal int DefaultFlatRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "RestingElevation");
        internal int DefaultFlatHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverElevation");
        internal int DefaultFlatFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusElevation");
        internal System.Windows.Media.Brush DefaultFlatBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderColor");
        internal System.Windows.Media.Brush DefaultFlatRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "RippleColor");
        /// <summary>
        /// As with Raised, the Flat corner radius is read at Comfortable density.
        /// </summary>
        internal System.Windows.CornerRadius DefaultFlatCornerRadius = Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Flat, "CornerRadius");
        internal double DefaultFlatBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderWidth");
        internal System.Windows.Media.Brush DefaultFlatBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BackgroundColor");
        internal System.Windows.Media.Brush DefaultFlatTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "TextColor");
        internal System.Windows.Media.Brush DefaultFlatHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverTextColor");
        internal System.Windows.Media.Brush DefaultFlatHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
        internal System.Windows.Media.Brush DefaultFlatFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusBackgroundColor");
        internal System.Windows.Media.Brush DefaultFlatFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusTextColor");
        /// <summary>
        /// The Outlined run uses the same seventeen keys, with ButtonDisplayStyle.Outlined.
        /// </summary>
        internal System.Windows.Media.Brush DefaultOutlinedDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
        internal System.Windows.Media.Brush DefaultOutlinedDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
        internal System.Windows.Media.Brush DefaultOutlinedDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledTextColor");
        internal int DefaultOutlinedDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledElevation");
        internal int DefaultOutlinedRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "RestingElevation");
        internal int DefaultOutlinedHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverElevation");
        internal int DefaultOutlinedFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusElevation");
        internal System.Windows.Media.Brush DefaultOutlinedBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderColor");
        internal System.Windows.Media.Brush DefaultOutlinedRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "RippleColor");
        internal System.Windows.CornerRadius DefaultOutlinedCornerRadius = Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Outlined, "CornerRadius");
        internal double DefaultOutlinedBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderWidth");
        internal System.Windows.Media.Brush DefaultOutlinedBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BackgroundColor");
        internal System.Windows.Media.Brush DefaultOutlinedTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "TextColor");
        internal System.Windows.Media.Brush DefaultOutlinedHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverTextColor");
        internal System.Windows.Media.Brush DefaultOutlinedHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
        internal System.Windows.Media.Brush DefaultOutlinedFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusBackgroundColor");
        internal System.Windows.Media.Brush DefaultOutlinedFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusTextColor");
        /// <summary>
        /// The Icon run uses the same seventeen keys, with ButtonDisplayStyle.Icon.
        /// </summary>
        internal System.Windows.Media.Brush DefaultIconDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledBackgroundColor");
        internal System.Windows.Media.Brush DefaultIconDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledBorderColor");
        internal System.Windows.Media.Brush DefaultIconDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledTextColor");
        internal int DefaultIconDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledElevation");
        internal int DefaultIconRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "RestingElevation");
        internal int DefaultIconHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverElevation");
        internal int DefaultIconFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusElevation");
        internal System.Windows.Media.Brush DefaultIconBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "BorderColor");
        internal System.Windows.Media.Brush DefaultIconRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "RippleColor");
        internal System.Windows.CornerRadius DefaultIconCornerRadius = Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Icon, "CornerRadius");
        internal double DefaultIconBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Icon, "BorderWidth");
        internal System.Windows.Media.Brush DefaultIconBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "BackgroundColor");
        internal System.Windows.Media.Brush DefaultIconTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "TextColor");
        internal System.Windows.Media.Brush DefaultIconHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverTextColor");
        internal System.Windows.Media.Brush DefaultIconHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverBackgroundColor");
        internal System.Windows.Media.Brush DefaultIconFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusBackgroundColor");
        internal System.Windows.Media.Brush DefaultIconFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusTextColor");
        /// <summary>
        /// The Fab run is the last of the five, with the same seventeen keys and
        /// ButtonDisplayStyle.Fab. The Default fields end here, at 85 per-style values plus the
        /// four style-less ones above.
        /// </summary>
        internal System.Windows.Media.Brush DefaultFabDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledBackgroundColor");
        internal System.Windows.Media.Brush DefaultFabDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledBorderColor");
        internal System.Windows.Media.Brush DefaultFabDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledTextColor");
        internal int DefaultFabDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledElevation");
        internal int DefaultFabRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "RestingElevation");
        internal int DefaultFabHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverElevation");
        internal int DefaultFabFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusElevation");
        internal System.Windows.Media.Brush DefaultFabBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "BorderColor");
        internal System.Windows.Media.Brush DefaultFabRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "RippleColor");
        internal System.Windows.CornerRadius DefaultFabCornerRadius = Resolver.GetCornerRadius(_initialTheme, Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable, ButtonDisplayStyle.Fab, "CornerRadius");
        internal double DefaultFabBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Fab, "BorderWidth");
        internal System.Windows.Media.Brush DefaultFabBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "BackgroundColor");
        internal System.Windows.Media.Brush DefaultFabTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "TextColor");
        internal System.Windows.Media.Brush DefaultFabHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverTextColor");
        internal System.Windows.Media.Brush DefaultFabHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverBackgroundColor");
        internal System.Windows.Media.Brush DefaultFabFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusBackgroundColor");
        internal System.Windows.Media.Brush DefaultFabFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusTextColor");

        /// <summary>
        /// Minimum width and height start as NaN. NaN compares unequal to every value, itself
        /// included, so any test of these two fields needs double.IsNaN rather than ==.
        /// </summary>
        double _minWidth = Double.NaN;
        double _minHeight = Double.NaN;

        /// <summary>
        /// Density starts at Comfortable, matching the density used for every CornerRadius lookup
        /// in this class.
        /// </summary>
        Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _actualDensity = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable;

        /// <summary>
        /// The working _actual values are resolved through ThemeResolver, given both _initialTheme
        /// and Resolver, rather than through Resolver alone. Each of them passes
        /// ButtonDisplayStyle.Raised, so a newly built button starts with Raised values even though
        /// Default values exist for all five styles.
        /// </summary>
        System.Windows.Media.Brush _actualBorderColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BorderColor");

        /// <summary>
        /// Like their Default counterparts, the shadow brushes are resolved without a display
        /// style.
        /// </summary>
        System.Windows.Media.Brush _actualUmbraShadowColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, "UmbraShadowColor");

        System.Windows.Media.Brush _actualPenumbraShadowColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, "PenumbraShadowColor");

        System.Windows.Media.Brush _actualAmbientShadowColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, "AmbientShadowColor");

        /// <summary>
        /// Resting, focus and hover elevations start from the Raised keys. For example, if the
        /// theme's Raised RestingElevation is 2, this field starts at 2 whatever style the button
        /// later shows.
        /// </summary>
        int _actualRestingElevation = 
            ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "RestingElevation");

        int _actualFocusElevation = 
            ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusElevation");

        int _actualHoverElevation = 
            ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverElevation");

        /// <summary>
        /// The ripple brush also starts from the Raised value.
        /// </summary>
        System.Windows.Media.Brush _actualRippleColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "RippleColor");

        /// <summary>
        /// The working corner radius is resolved at Comfortable density and Raised style, the same
        /// pair used for DefaultRaisedCornerRadius.
        /// </summary>
        System.Windows.CornerRadius _actualCornerRadius =
            ThemeResolver.ResolveCornerRadius(_initialTheme,
                Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable,
                Resolver,
                ButtonDisplayStyle.Raised,
                "CornerRadius");


        /// <summary>
        /// The normal background starts from Raised. The hover and focus backgrounds follow further
        /// down, each with its own key.
        /// </summary>
        System.Windows.Media.Brush _actualBackgroundColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BackgroundColor");

        /// <summary>
        /// The three disabled brushes and the disabled elevation are kept apart from the
        /// normal-state values. This lets a disabled button use its own background, border, text
        /// and elevation.
        /// </summary>
        System.Windows.Media.Brush _actualDisabledBackgroundColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");

        System.Windows.Media.Brush _actualDisabledBorderColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledBorderColor");

        System.Windows.Media.Brush _actualDisabledTextColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledTextColor");

        int _actualDisabledElevation = 
            ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledElevation");

        /// <summary>
        /// The elevation mode is resolved like the shadows, with no style argument.
        /// </summary>
        Infragistics.Controls.Theming.Implementation.ElevationMode _actualElevationMode =
                     ThemeResolver.ResolveElevationMode(_initialTheme, Resolver, "ElevationMode");

        /// <summary>
        /// Text brushes exist for the normal, hover and focus states, each resolved from the
        /// matching Raised key.
        /// </summary>
        System.Windows.Media.Brush _actualTextColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "TextColor");

        System.Windows.Media.Brush _actualHoverTextColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverTextColor");

        System.Windows.Media.Brush _actualFocusBackgroundColor =
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusBackgroundColor");

        System.Windows.Media.Brush _actualFocusTextColor =
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusTextColor");

        System.Windows.Media.Brush _actualHoverBackgroundColor = 
            ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
            
        /// <summary>
        /// Border width is the only working value resolved as a double.
        /// </summary>
        double _actualBorderWidth = 
            ThemeResolver.ResolveDouble(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BorderWidth");

        /// <summary>
        /// The per-style Raised fields start at -1 for elevations, NaN for border width and NaN on
        /// all four corners. The theme's own numbers stay in the separate DefaultRaised fields, so
        /// these fields and the defaults never share storage.
        /// </summary>
        int _raisedDisabledElevation = -1;

        int _raisedRestingElevation = -1;

        int _raisedHoverElevation = -1;

        int _raisedFocusElevation = -1;

        /// <summary>
        /// Because this starts as NaN, comparing it with == always returns false. Code that checks
        /// it has to use double.IsNaN.
        /// </summary>
        double _raisedBorderWidth = double.NaN;

        /// <summary>
        /// All four corners start as NaN, following the same pattern as the border width above it.
        /// </summary>
        System.Windows.CornerRadius _raisedCornerRadius = new System.Windows.CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);

        /// <summary>
        /// The Flat per-style fields follow the same pattern: -1 for the four elevations, NaN for
        /// width and corners.
        /// </summary>
        int _flatDisabledElevation = -1;

        int _flatRestingElevation = -1;

        int _flatHoverElevation = -1;

        int _flatFocusElevation = -1;

        double _flatBorderWidth = double.NaN;

        System.Windows.CornerRadius _flatCornerRadius = new System.Windows.CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);

        /// <summary>
        /// These six fields have no style prefix, unlike the five style blocks around them. They
        /// start with the same -1 and NaN values.
        /// </summary>
        int _disabledElevation = -1;

        int _restingElevation = -1;

        int _hoverElevation = -1;

        int _focusElevation = -1;

        double _borderWidth = double.NaN;

        System.Windows.CornerRadius _cornerRadius = new System.Windows.CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);

        /// <summary>
        /// The Outlined per-style fields use the same pattern of -1 and NaN.
        /// </summary>
        int _outlinedDisabledElevation = -1;

        int _outlinedRestingElevation = -1;

        int _outlinedHoverElevation = -1;

        int _outlinedFocusElevation = -1;

        double _outlinedBorderWidth = double.NaN;

        System.Windows.CornerRadius _outlinedCornerRadius = new System.Windows.CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);

        /// <summary>
        /// The Fab per-style fields use the same pattern of -1 and NaN.
        /// </summary>
        int _fabDisabledElevation = -1;

        int _fabRestingElevation = -1;

        int _fabHoverElevation = -1;

        int _fabFocusElevation = -1;

        double _fabBorderWidth = double.NaN;

        System.Windows.CornerRadius _fabCornerRadius = new System.Windows.CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);

        /// <summary>
        /// The Icon per-style fields use the same pattern of -1 and NaN. That makes six blocks of
        /// six fields counting the unprefixed one.
        /// </summary>
        int _iconDisabledElevation = -1;

        int _iconRestingElevation = -1;

        int _iconHoverElevation = -1;

        int _iconFocusElevation = -1;

        double _iconBorderWidth = double.NaN;

        System.Windows.CornerRadius _iconCornerRadius = new System.Windows.CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);

        // control specific properties
        bool _isFocusStyleEnabled = true;	

        /// <summary>
        /// The left offset of the content presented by the control
        /// from its edge.
        /// </summary>
        double _contentPaddingLeft = Double.NaN;

        /// <summary>
        /// The top offset of the content presented by the control
        /// from its edge.
        /// </summary>
        double _contentPaddingTop = Double.NaN;

        /// <summary>
        /// The right offset of the content presented by the control
        /// from its edge.
        /// </summary>
        double _contentPaddingRight = Double.NaN;

        /// <summary>
        /// The bottom offset of the content presented by the control
        /// from its edge.
        /// </summary>
        double _contentPaddingBottom = Double.NaN;

        /// <summary>
        /// The horizontal alignment of the content.
        /// </summary>
        HorizontalAlignment _horizontalContentAlignment = HorizontalAlignment.Center;

        /// <summary>
        /// Represents the vertical position with which 
        /// to align the content when the available 
        /// space is greater than the desired child size.
        /// </summary>
        VerticalAlignment _verticalContentAlignment = VerticalAlignment.Center;


        /// <summary>
        /// This property allows control over how mouse click will be 
        /// treated.  If set to true, tunneling clicks are processed 
        /// otherwise the tunneling clicks will be ignored.
        /// </summary>
        bool _clickTunneling = true;


        /// <summary>
        /// Initializes a new instance of the <see cref="Button"/> class
        /// </summary>
        public Button() :
            base()
        {
            // By the time this body runs, every field initializer above has already been
            // evaluated. The theme lookups are complete before the view exists.
            ButtonView view = new ButtonView();
            // The view is given its model before it is stored or initialized. OnInit, which runs
            // last, then finds both links in place.
            view.Model = this;
            View = view;

            // OnInit is called through the View property rather than the local variable, so it
            // runs on whatever object was just stored there.
            View.OnInit();
        }

#region IWidgetInternalObject ...
        /// <summary>
        /// Gets and sets View Property.
        /// </summary>
        [DontObfuscate]
        protected internal IButtonView View { get; set; }

        /// <summary>
        /// Gets or sets an arbitrary object value that can be used to store
        /// custom information about this object. For instance, to remember
        /// filtering state, or state for designer.
        /// </summary>
        // Standard (Internal) Property
        internal object Tag
        {
            // Tag is a plain auto-property, so it stays null until a caller sets it.
            get;
            set;
        }


#endregion
        /// <summary>
        /// Sets the value for the specified property and triggers the PropertyChanged event.
        /// </summary>
        /// <param name="propertyName">String, name of the Property.</param>
        /// <param name="oldValue">Old Property Value.</param>
        /// <param name="newValue">New Property Value.</param>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {

            // When nothing is subscribed the event is skipped, but PropertyUpdatedOverride below
            // still runs. Only the property name reaches event handlers; the old and new values
            // are not carried in the event args.
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));

            // This runs after the event has been raised, so PropertyChanged subscribers are
            // notified first. It is the only place in this method that receives oldValue and
            // newValue.
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
    }
}
