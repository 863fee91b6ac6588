/*
 * Holds the part of Button that turns a theme into per-style default values and exposes the public
 * properties built on private backing fields. UpdateDefaults asks Resolver for each themed value
 * and stores it in a Default* member: a few values shared by all styles, then one block of 17
 * lookups for each of the five ButtonDisplayStyle values. Nearly every property setter stores the
 * new value first, compares it with the old one, and calls OnPropertyChanged with the property's
 * name constant and both values only when they differ. Corner radius lookups read _actualDensity,
 * so ActualDensity must hold the density you want before UpdateDefaults runs.
 */
using System.Windows;
using System.Windows.Media;
using Infragistics.Controls.Theming.Implementation;
namespace Infragistics.Controls.Inputs.Implementation
{
	internal partial class Button
	{
		/// <summary>
		/// Overwrites every Default* member from the given theme on each call. No value is kept
		/// from the previous theme, so calling it twice with different themes leaves only the
		/// second theme's values. The Default* members change through plain assignments, and this
		/// method itself raises no change notification. Any code that copies defaults into Actual*
		/// or per-style properties has to run after this method to see the new values.
		/// </summary>
		private void UpdateDefaults(BaseControlTheme theme)
		{
			// The three shadow colours are looked up with keys held in instance members rather
			// than literal names. They take no display style, so one set of shadow colours serves
			// every style.
			this.DefaultUmbraShadowColor = Resolver.GetBrushValue(theme, this.ThemeUmbraShadowColorKey);
			this.DefaultPenumbraShadowColor = Resolver.GetBrushValue(theme, this.ThemePenumbraShadowColorKey);
			this.DefaultAmbientShadowColor = Resolver.GetBrushValue(theme, this.ThemeAmbientShadowColorKey);
			// ElevationMode is also resolved once for the whole control and not per display style.
			// The other literal-key lookups below all pair a key name with a ButtonDisplayStyle.
			this.DefaultElevationMode = Resolver.GetElevationMode(theme, "ElevationMode");
			// Start of the Raised block. Each style block asks for the same 17 key names in the
			// same order: three disabled colours, four elevations, border and ripple colours,
			// corner radius, border width, and six background and text colours for rest, hover and
			// focus. A key added to one block must be added to all five, or the styles will
			// diverge.
			this.DefaultRaisedDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
			this.DefaultRaisedDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "DisabledBorderColor");
			this.DefaultRaisedDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "DisabledTextColor");
			// Elevations come back through GetIntValue and border widths through GetDoubleValue.
			// The Default* member each one lands in must have the matching type, so an elevation
			// of 2 is stored as the int 2, not as 2.0.
			this.DefaultRaisedDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "DisabledElevation");
			this.DefaultRaisedRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "RestingElevation");
			this.DefaultRaisedHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "HoverElevation");
			this.DefaultRaisedFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Raised, "FocusElevation");
			this.DefaultRaisedBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "BorderColor");
			this.DefaultRaisedRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "RippleColor");
			// Corner radius is the only lookup that also passes _actualDensity, so it is the only
			// default that depends on density. If ActualDensity changes after this runs, the
			// stored radii keep the old density's values until UpdateDefaults is called again.
			this.DefaultRaisedCornerRadius = Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Raised, "CornerRadius");
			this.DefaultRaisedBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Raised, "BorderWidth");
			this.DefaultRaisedBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "BackgroundColor");
			this.DefaultRaisedTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "TextColor");
			this.DefaultRaisedHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "HoverTextColor");
			this.DefaultRaisedHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
			this.DefaultRaisedFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
			this.DefaultRaisedFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Raised, "FocusTextColor");
			// The Flat block mirrors the Raised block key for key and changes only the
			// ButtonDisplayStyle argument.
			this.DefaultFlatDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
			this.DefaultFlatDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
			this.DefaultFlatDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "DisabledTextColor");
			this.DefaultFlatDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "DisabledElevation");
			this.DefaultFlatRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "RestingElevation");
			this.DefaultFlatHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "HoverElevation");
			this.DefaultFlatFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Flat, "FocusElevation");
			this.DefaultFlatBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "BorderColor");
			this.DefaultFlatRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "RippleColor");
			// The same density dependence as the Raised radius applies here and to the Outlined,
			// Icon and Fab radius lookups below.
			this.DefaultFlatCornerRadius = Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Flat, "CornerRadius");
			this.DefaultFlatBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Flat, "BorderWidth");
			this.DefaultFlatBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "BackgroundColor");
			this.DefaultFlatTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "TextColor");
			this.DefaultFlatHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverTextColor");
			this.DefaultFlatHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
			this.DefaultFlatFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "FocusBackgroundColor");
			this.DefaultFlatFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Flat, "FocusTextColor");
			// The Outlined block uses the same 17 keys with ButtonDisplayStyle.Outlined.
			this.DefaultOutlinedDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
			this.DefaultOutlinedDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
			this.DefaultOutlinedDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "DisabledTextColor");
			this.DefaultOutlinedDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "DisabledElevation");
			this.DefaultOutlinedRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "RestingElevation");
			this.DefaultOutlinedHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "HoverElevation");
			this.DefaultOutlinedFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Outlined, "FocusElevation");
			this.DefaultOutlinedBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "BorderColor");
			this.DefaultOutlinedRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "RippleColor");
			this.DefaultOutlinedCornerRadius = Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Outlined, "CornerRadius");
			this.DefaultOutlinedBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Outlined, "BorderWidth");
			this.DefaultOutlinedBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "BackgroundColor");
			this.DefaultOutlinedTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "TextColor");
			this.DefaultOutlinedHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverTextColor");
			this.DefaultOutlinedHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
			this.DefaultOutlinedFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "FocusBackgroundColor");
			this.DefaultOutlinedFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Outlined, "FocusTextColor");
			// The Icon block uses the same 17 keys with ButtonDisplayStyle.Icon. It still resolves
			// text colours even though the style is named for icons.
			this.DefaultIconDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "DisabledBackgroundColor");
			this.DefaultIconDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "DisabledBorderColor");
			this.DefaultIconDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "DisabledTextColor");
			this.DefaultIconDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "DisabledElevation");
			this.DefaultIconRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "RestingElevation");
			this.DefaultIconHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "HoverElevation");
			this.DefaultIconFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Icon, "FocusElevation");
			this.DefaultIconBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "BorderColor");
			this.DefaultIconRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "RippleColor");
			this.DefaultIconCornerRadius = Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Icon, "CornerRadius");
			this.DefaultIconBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Icon, "BorderWidth");
			this.DefaultIconBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "BackgroundColor");
			this.DefaultIconTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "TextColor");
			this.DefaultIconHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "HoverTextColor");
			this.DefaultIconHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "HoverBackgroundColor");
			this.DefaultIconFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "FocusBackgroundColor");
			this.DefaultIconFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Icon, "FocusTextColor");
			// The Fab block is the last of the five. After it, every Default* member for every
			// style holds the value for the theme passed in.
			this.DefaultFabDisabledBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "DisabledBackgroundColor");
			this.DefaultFabDisabledBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "DisabledBorderColor");
			this.DefaultFabDisabledTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "DisabledTextColor");
			this.DefaultFabDisabledElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "DisabledElevation");
			this.DefaultFabRestingElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "RestingElevation");
			this.DefaultFabHoverElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "HoverElevation");
			this.DefaultFabFocusElevation = Resolver.GetIntValue(theme, ButtonDisplayStyle.Fab, "FocusElevation");
			this.DefaultFabBorderColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "BorderColor");
			this.DefaultFabRippleColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "RippleColor");
			this.DefaultFabCornerRadius = Resolver.GetCornerRadius(theme, this._actualDensity, ButtonDisplayStyle.Fab, "CornerRadius");
			this.DefaultFabBorderWidth = Resolver.GetDoubleValue(theme, ButtonDisplayStyle.Fab, "BorderWidth");
			this.DefaultFabBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "BackgroundColor");
			this.DefaultFabTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "TextColor");
			this.DefaultFabHoverTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "HoverTextColor");
			this.DefaultFabHoverBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "HoverBackgroundColor");
			this.DefaultFabFocusBackgroundColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "FocusBackgroundColor");
			this.DefaultFabFocusTextColor = Resolver.GetBrushValue(theme, ButtonDisplayStyle.Fab, "FocusTextColor");
		}

		/// <summary>
		/// This setter shows the pattern most properties in this file follow. It saves the old
		/// value, assigns the new one, and calls OnPropertyChanged only when the two differ.
		/// Because the field is written before listeners run, a handler that reads MinWidth already
		/// sees the new value. Since NaN != NaN is true, assigning NaN over NaN raises a
		/// notification each time.
		/// </summary>
		public double MinWidth
		{
			get
			{
				return this._minWidth;
			}
			set
			{
				// The old value is captured before the field is overwritten so it can be passed to
				// listeners. Without it, the handler would receive the new value twice.
				double oldValue = this._minWidth;
				this._minWidth = value;
				if (oldValue != this._minWidth)
				{
					OnPropertyChanged(MinWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Works exactly like MinWidth. For example, setting 32 then 32 again raises one
		/// notification with (old, 32), and the second call raises nothing.
		/// </summary>
		public double MinHeight
		{
			get
			{
				return this._minHeight;
			}
			set
			{
				double oldValue = this._minHeight;
				this._minHeight = value;
				if (oldValue != this._minHeight)
				{
					OnPropertyChanged(MinHeightPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Enum values compare by value. Setting Raised twice raises a single notification, and
		/// switching from Raised to Flat raises one with (Raised, Flat).
		/// </summary>
		public ButtonDisplayStyle DisplayType
		{
			get
			{
				return this._displayType;
			}
			set
			{
				ButtonDisplayStyle oldValue = this._displayType;
				this._displayType = value;
				if (oldValue != this._displayType)
				{
					OnPropertyChanged(DisplayTypePropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Density is freely settable from outside, while ActualDensity below can only be assigned
		/// inside Button. This setter itself writes only _density.
		/// </summary>
		public ControlDisplayDensity Density
		{
			get
			{
				return this._density;
			}
			set
			{
				ControlDisplayDensity oldValue = this._density;
				this._density = value;
				if (oldValue != this._density)
				{
					OnPropertyChanged(DensityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The theme is compared with != before notifying. Re-assigning the same theme instance
		/// therefore raises no event. The setter only stores the theme; UpdateDefaults takes its
		/// theme as an argument and is not called from here.
		/// </summary>
		public BaseControlTheme BaseTheme
		{
			get
			{
				return this._baseTheme;
			}
			set
			{
				BaseControlTheme oldValue = this._baseTheme;
				this._baseTheme = value;
				if (oldValue != this._baseTheme)
				{
					OnPropertyChanged(BaseThemePropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The setter is private, so only Button code can change the density that UpdateDefaults
		/// feeds into the corner radius lookups.
		/// </summary>
		public ControlDisplayDensity ActualDensity
		{
			get
			{
				return this._actualDensity;
			}
			// The value is written to _actualDensity before notifying. A handler that calls
			// UpdateDefaults in response would therefore already see the new density.
			private set
			{
				ControlDisplayDensity oldValue = this._actualDensity;
				this._actualDensity = value;
				if (oldValue != this._actualDensity)
				{
					OnPropertyChanged(ActualDensityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Brush is a reference type, and WPF's Brush does not overload ==, so the comparison is by
		/// reference. Two separate SolidColorBrush objects of the same colour count as different
		/// and raise a notification, while re-setting the same instance does not.
		/// </summary>
		public Brush ActualBorderColor
		{
			get
			{
				return this._actualBorderColor;
			}
			// The setter is internal, so other classes in this assembly can assign it as well as
			// Button itself. This differs from the private setters further down.
			internal set
			{
				Brush oldValue = this._actualBorderColor;
				this._actualBorderColor = value;
				if (oldValue != this._actualBorderColor)
				{
					OnPropertyChanged(ActualBorderColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Uses the same reference comparison as ActualBorderColor. Its theme default comes from
		/// the umbra key lookup in UpdateDefaults.
		/// </summary>
		public Brush ActualUmbraShadowColor
		{
			get
			{
				return this._actualUmbraShadowColor;
			}
			internal set
			{
				Brush oldValue = this._actualUmbraShadowColor;
				this._actualUmbraShadowColor = value;
				if (oldValue != this._actualUmbraShadowColor)
				{
					OnPropertyChanged(ActualUmbraShadowColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Another internally settable shadow brush. It is compared by reference like the others.
		/// </summary>
		public Brush ActualPenumbraShadowColor
		{
			get
			{
				return this._actualPenumbraShadowColor;
			}
			internal set
			{
				Brush oldValue = this._actualPenumbraShadowColor;
				this._actualPenumbraShadowColor = value;
				if (oldValue != this._actualPenumbraShadowColor)
				{
					OnPropertyChanged(ActualPenumbraShadowColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The third shadow brush. Like the umbra and penumbra colours, its theme default is shared
		/// by all display styles.
		/// </summary>
		public Brush ActualAmbientShadowColor
		{
			get
			{
				return this._actualAmbientShadowColor;
			}
			internal set
			{
				Brush oldValue = this._actualAmbientShadowColor;
				this._actualAmbientShadowColor = value;
				if (oldValue != this._actualAmbientShadowColor)
				{
					OnPropertyChanged(ActualAmbientShadowColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The int comparison is by value. Going from 2 to 2 raises nothing, and going from 2 to 4
		/// raises one notification with old 2 and new 4.
		/// </summary>
		public int ActualRestingElevation
		{
			get
			{
				return this._actualRestingElevation;
			}
			internal set
			{
				int oldValue = this._actualRestingElevation;
				this._actualRestingElevation = value;
				if (oldValue != this._actualRestingElevation)
				{
					OnPropertyChanged(ActualRestingElevationPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// An internally settable int elevation that follows the same rule: a notification fires
		/// only when the number actually changes.
		/// </summary>
		public int ActualFocusElevation
		{
			get
			{
				return this._actualFocusElevation;
			}
			internal set
			{
				int oldValue = this._actualFocusElevation;
				this._actualFocusElevation = value;
				if (oldValue != this._actualFocusElevation)
				{
					OnPropertyChanged(ActualFocusElevationPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Same as the resting and focus elevations, with internal set access.
		/// </summary>
		public int ActualHoverElevation
		{
			get
			{
				return this._actualHoverElevation;
			}
			internal set
			{
				int oldValue = this._actualHoverElevation;
				this._actualHoverElevation = value;
				if (oldValue != this._actualHoverElevation)
				{
					OnPropertyChanged(ActualHoverElevationPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// An internally settable brush, compared by reference before notifying.
		/// </summary>
		public Brush ActualRippleColor
		{
			get
			{
				return this._actualRippleColor;
			}
			internal set
			{
				Brush oldValue = this._actualRippleColor;
				this._actualRippleColor = value;
				if (oldValue != this._actualRippleColor)
				{
					OnPropertyChanged(ActualRippleColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// CornerRadius is a struct, so this uses Equals, which compares all four corners. Setting
		/// (4,4,4,4) over (4,4,4,4) raises nothing, while (4,4,4,4) to (4,4,0,0) raises one
		/// notification.
		/// </summary>
		public CornerRadius ActualCornerRadius
		{
			get
			{
				return this._actualCornerRadius;
			}
			internal set
			{
				CornerRadius oldValue = this._actualCornerRadius;
				this._actualCornerRadius = value;
				if (!oldValue.Equals(this._actualCornerRadius))
				{
					OnPropertyChanged(ActualCornerRadiusPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// From here through ActualHoverBackgroundColor, most Actual* setters are private, so only
		/// Button code can assign them. ActualBorderWidth is the exception, with an internal setter
		/// like the elevation and shadow members above.
		/// </summary>
		public Brush ActualBackgroundColor
		{
			get
			{
				return this._actualBackgroundColor;
			}
			private set
			{
				Brush oldValue = this._actualBackgroundColor;
				this._actualBackgroundColor = value;
				if (oldValue != this._actualBackgroundColor)
				{
					OnPropertyChanged(ActualBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush compared by reference. Its per-style theme defaults come from the
		/// DisabledBackgroundColor lookups.
		/// </summary>
		public Brush ActualDisabledBackgroundColor
		{
			get
			{
				return this._actualDisabledBackgroundColor;
			}
			private set
			{
				Brush oldValue = this._actualDisabledBackgroundColor;
				this._actualDisabledBackgroundColor = value;
				if (oldValue != this._actualDisabledBackgroundColor)
				{
					OnPropertyChanged(ActualDisabledBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush filled from Button code. Like the other brushes, it notifies only when a
		/// different instance is assigned.
		/// </summary>
		public Brush ActualDisabledBorderColor
		{
			get
			{
				return this._actualDisabledBorderColor;
			}
			private set
			{
				Brush oldValue = this._actualDisabledBorderColor;
				this._actualDisabledBorderColor = value;
				if (oldValue != this._actualDisabledBorderColor)
				{
					OnPropertyChanged(ActualDisabledBorderColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush compared by reference before notifying.
		/// </summary>
		public Brush ActualDisabledTextColor
		{
			get
			{
				return this._actualDisabledTextColor;
			}
			private set
			{
				Brush oldValue = this._actualDisabledTextColor;
				this._actualDisabledTextColor = value;
				if (oldValue != this._actualDisabledTextColor)
				{
					OnPropertyChanged(ActualDisabledTextColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private int elevation. Its change test works by value, like the internal elevations
		/// above.
		/// </summary>
		public int ActualDisabledElevation
		{
			get
			{
				return this._actualDisabledElevation;
			}
			private set
			{
				int oldValue = this._actualDisabledElevation;
				this._actualDisabledElevation = value;
				if (oldValue != this._actualDisabledElevation)
				{
					OnPropertyChanged(ActualDisabledElevationPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// An enum compared by value. Only Button code can set it, and its theme default is the
		/// single ElevationMode lookup shared by all styles.
		/// </summary>
		public ElevationMode ActualElevationMode
		{
			get
			{
				return this._actualElevationMode;
			}
			private set
			{
				ElevationMode oldValue = this._actualElevationMode;
				this._actualElevationMode = value;
				if (oldValue != this._actualElevationMode)
				{
					OnPropertyChanged(ActualElevationModePropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush. Assigning the same brush instance again is silent.
		/// </summary>
		public Brush ActualTextColor
		{
			get
			{
				return this._actualTextColor;
			}
			private set
			{
				Brush oldValue = this._actualTextColor;
				this._actualTextColor = value;
				if (oldValue != this._actualTextColor)
				{
					OnPropertyChanged(ActualTextColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush compared by reference.
		/// </summary>
		public Brush ActualHoverTextColor
		{
			get
			{
				return this._actualHoverTextColor;
			}
			private set
			{
				Brush oldValue = this._actualHoverTextColor;
				this._actualHoverTextColor = value;
				if (oldValue != this._actualHoverTextColor)
				{
					OnPropertyChanged(ActualHoverTextColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush compared by reference before notifying.
		/// </summary>
		public Brush ActualFocusBackgroundColor
		{
			get
			{
				return this._actualFocusBackgroundColor;
			}
			private set
			{
				Brush oldValue = this._actualFocusBackgroundColor;
				this._actualFocusBackgroundColor = value;
				if (oldValue != this._actualFocusBackgroundColor)
				{
					OnPropertyChanged(ActualFocusBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A private brush compared by reference before notifying.
		/// </summary>
		public Brush ActualFocusTextColor
		{
			get
			{
				return this._actualFocusTextColor;
			}
			private set
			{
				Brush oldValue = this._actualFocusTextColor;
				this._actualFocusTextColor = value;
				if (oldValue != this._actualFocusTextColor)
				{
					OnPropertyChanged(ActualFocusTextColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The last of the privately set brushes. It follows the same store, compare and notify
		/// order.
		/// </summary>
		public Brush ActualHoverBackgroundColor
		{
			get
			{
				return this._actualHoverBackgroundColor;
			}
			private set
			{
				Brush oldValue = this._actualHoverBackgroundColor;
				this._actualHoverBackgroundColor = value;
				if (oldValue != this._actualHoverBackgroundColor)
				{
					OnPropertyChanged(ActualHoverBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// An internally settable double. Its theme default comes from the BorderWidth lookup for
		/// the chosen style. As with MinWidth, going from 1 to 1 is silent, and going from 1 to 2
		/// raises one notification.
		/// </summary>
		public double ActualBorderWidth
		{
			get
			{
				return this._actualBorderWidth;
			}
			internal set
			{
				double oldValue = this._actualBorderWidth;
				this._actualBorderWidth = value;
				if (oldValue != this._actualBorderWidth)
				{
					OnPropertyChanged(ActualBorderWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The Raised* properties are publicly settable per-style values that sit beside the
		/// DefaultRaised* members filled by UpdateDefaults. Their setters only store the value and
		/// notify; they never read the defaults.
		/// </summary>
		public Brush RaisedBackgroundColor
		{
			get
			{
				return this._raisedBackgroundColor;
			}
			set
			{
				Brush oldValue = this._raisedBackgroundColor;
				this._raisedBackgroundColor = value;
				if (oldValue != this._raisedBackgroundColor)
				{
					OnPropertyChanged(RaisedBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Follows the same reference-compare pattern as RaisedBackgroundColor.
		/// </summary>
		public Brush RaisedDisabledBackgroundColor
		{
			get
			{
				return this._raisedDisabledBackgroundColor;
			}
			set
			{
				Brush oldValue = this._raisedDisabledBackgroundColor;
				this._raisedDisabledBackgroundColor = value;
				if (oldValue != this._raisedDisabledBackgroundColor)
				{
					OnPropertyChanged(RaisedDisabledBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		public Brush RaisedDisabledBorderColor
		{
			get
			{
				return this._raisedDisabledBorderColor;
			}
			set
			{
				Brush oldValue = this._raisedDisabledBorderColor;
				this._raisedDisabledBorderColor = value;
				if (oldValue != this._raisedDisabledBorderColor)
				{
					OnPropertyChanged(RaisedDisabledBorderColorPropertyName, oldValue, value);
				}
			}
		}

		public Brush RaisedDisabledTextColor
		{
			get
			{
				return this._raisedDisabledTextColor;
			}
			set
			{
				Brush oldValue = this._raisedDisabledTextColor;
				this._raisedDisabledTextColor = value;
				if (oldValue != this._raisedDisabledTextColor)
				{
					OnPropertyChanged(RaisedDisabledTextColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// An int elevation for the raised style. It notifies only when the number changes.
		/// </summary>
		public int RaisedDisabledElevation
		{
			get
			{
				return this._raisedDisabledElevation;
			}
			set
			{
				int oldValue = this._raisedDisabledElevation;
				this._raisedDisabledElevation = value;
				if (oldValue != this._raisedDisabledElevation)
				{
					OnPropertyChanged(RaisedDisabledElevationPropertyName, oldValue, value);
				}
			}
		}

		public Brush RaisedHoverBackgroundColor
		{
			get
			{
				return this._raisedHoverBackgroundColor;
			}
			set
			{
				Brush oldValue = this._raisedHoverBackgroundColor;
				this._raisedHoverBackgroundColor = value;
				if (oldValue != this._raisedHoverBackgroundColor)
				{
					OnPropertyChanged(RaisedHoverBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		public Brush RaisedBorderColor
		{
			get
			{
				return this._raisedBorderColor;
			}
			set
			{
				Brush oldValue = this._raisedBorderColor;
				this._raisedBorderColor = value;
				if (oldValue != this._raisedBorderColor)
				{
					OnPropertyChanged(RaisedBorderColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Resting, hover and focus elevations for the raised style each have their own field and
		/// property name constant, so listeners can tell them apart.
		/// </summary>
		public int RaisedRestingElevation
		{
			get
			{
				return this._raisedRestingElevation;
			}
			set
			{
				int oldValue = this._raisedRestingElevation;
				this._raisedRestingElevation = value;
				if (oldValue != this._raisedRestingElevation)
				{
					OnPropertyChanged(RaisedRestingElevationPropertyName, oldValue, value);
				}
			}
		}

		public int RaisedHoverElevation
		{
			get
			{
				return this._raisedHoverElevation;
			}
			set
			{
				int oldValue = this._raisedHoverElevation;
				this._raisedHoverElevation = value;
				if (oldValue != this._raisedHoverElevation)
				{
					OnPropertyChanged(RaisedHoverElevationPropertyName, oldValue, value);
				}
			}
		}

		public int RaisedFocusElevation
		{
			get
			{
				return this._raisedFocusElevation;
			}
			set
			{
				int oldValue = this._raisedFocusElevation;
				this._raisedFocusElevation = value;
				if (oldValue != this._raisedFocusElevation)
				{
					OnPropertyChanged(RaisedFocusElevationPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A double border width compared by value. Assigning the same width is silent.
		/// </summary>
		public double RaisedBorderWidth
		{
			get
			{
				return this._raisedBorderWidth;
			}
			set
			{
				double oldValue = this._raisedBorderWidth;
				this._raisedBorderWidth = value;
				if (oldValue != this._raisedBorderWidth)
				{
					OnPropertyChanged(RaisedBorderWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Unlike the other setters in this file, this one raises OnPropertyChanged on every
		/// assignment. Setting an equal radius such as (4,4,4,4) over (4,4,4,4) still notifies, so
		/// listeners must tolerate repeated, unchanged values.
		/// </summary>
		public CornerRadius RaisedCornerRadius
		{
			get
			{
				return this._raisedCornerRadius;
			}
			set
			{
				CornerRadius oldValue = this._raisedCornerRadius;
				this._raisedCornerRadius = value;
				OnPropertyChanged(RaisedCornerRadiusPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// A brush compared by reference. Its theme default comes from the Raised RippleColor
		/// lookup.
		/// </summary>
		public Brush RaisedRippleColor
		{
			get
			{
				return this._raisedRippleColor;
			}
			set
			{
				Brush oldValue = this._raisedRippleColor;
				this._raisedRippleColor = value;
				if (oldValue != this._raisedRippleColor)
				{
					OnPropertyChanged(RaisedRippleColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// The Flat* properties follow the same store, compare and notify pattern as the Raised
		/// ones, each under its own property name constant.
		/// </summary>
		public Brush FlatBackgroundColor
		{
			get
			{
				return this._flatBackgroundColor;
			}
			set
			{
				Brush oldValue = this._flatBackgroundColor;
				this._flatBackgroundColor = value;
				if (oldValue != this._flatBackgroundColor)
				{
					OnPropertyChanged(FlatBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		public Brush FlatDisabledBackgroundColor
		{
			get
			{
				return this._flatDisabledBackgroundColor;
			}
			set
			{
				Brush oldValue = this._flatDisabledBackgroundColor;
				this._flatDisabledBackgroundColor = value;
				if (oldValue != this._flatDisabledBackgroundColor)
				{
					OnPropertyChanged(FlatDisabledBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		public Brush FlatDisabledBorderColor
		{
			get
			{
				return this._flatDisabledBorderColor;
			}
			set
			{
				Brush oldValue = this._flatDisabledBorderColor;
				this._flatDisabledBorderColor = value;
				if (oldValue != this._flatDisabledBorderColor)
				{
					OnPropertyChanged(FlatDisabledBorderColorPropertyName, oldValue, value);
				}
			}
		}

		public Brush FlatDisabledTextColor
		{
			get
			{
				return this._flatDisabledTextColor;
			}
			set
			{
				Brush oldValue = this._flatDisabledTextColor;
				this._flatDisabledTextColor = value;
				if (oldValue != this._flatDisabledTextColor)
				{
					OnPropertyChanged(FlatDisabledTextColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// An int elevation for the flat style, compared by value.
		/// </summary>
		public int FlatDisabledElevation
		{
			get
			{
				return this._flatDisabledElevation;
			}
			set
			{
				int oldValue = this._flatDisabledElevation;
				this._flatDisabledElevation = value;
				if (oldValue != this._flatDisabledElevation)
				{
					OnPropertyChanged(FlatDisabledElevationPropertyName, oldValue, value);
				}
			}
		}

		public Brush FlatHoverBackgroundColor
		{
			get
			{
				return this._flatHoverBackgroundColor;
			}
			set
			{
				Brush oldValue = this._flatHoverBackgroundColor;
				this._flatHoverBackgroundColor = value;
				if (oldValue != this._flatHoverBackgroundColor)
				{
					OnPropertyChanged(FlatHoverBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// A brush compared by reference like the other Flat* colours. Its theme default is
		/// DefaultFlatBorderColor from UpdateDefaults.
		/// </summary>
		public Brush FlatBorderColor
		{
			get
			{
				return this._flatBorderColor;
			}
			set
			{
				Brush oldValue = this._flatBorderColor;
				this._flatBorderColor = value;
				if (oldValue != this._flatBorderColor)
				{
					OnPropertyChanged(FlatBorderColorPropertyName, oldValue, value);
				}
			}
		}

	}
}
