/*
 * Models a checkbox: its settable appearance values, theme defaults, resolved Actual values and
 * checked/indeterminate state, all pushed to an ICheckboxView. Every property setter goes through
 * OnPropertyChanged, which raises PropertyChanged and then PropertyUpdatedOverride. There, a
 * change to a settable value recomputes its Actual counterpart, falling back to the theme default
 * when the value is null or NaN, and a change to an Actual value repaints the view's box or tick.
 * State changes from Toggle or from the IsChecked/IsIndeterminate handlers reach
 * UpdateCheckedState, which either sets the view directly or plays two keyframe animations that
 * EnsureAnimations builds lazily. Static theme tables feed a shared resolver that supplies the
 * initial defaults and the defaults for each BaseTheme.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.CompilerServices;
	using System.Threading.Tasks;
	using System.Windows;
	using System.Windows.Media;

	
	
	/// <summary>
	/// Represents a Checkbox data model.
	/// </summary>
	[WpfWidget("XamCheckbox")]
	[UwpWidget("XamCheckbox")]
	[Widget("Checkbox")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper]
	[MainWidget("Checkbox")]
	[TSClientName("XCheckbox", AllowObfuscation = true)]
	[TSWidget("XCheckbox")]
	[JsonAPIWidget("Checkbox")]
	[BlazorIgnore]
	internal class Checkbox : IWidgetInternalObject, 
		System.ComponentModel.INotifyPropertyChanged
	{
		/// <annotation category="External Object"/>
		internal XamCheckbox ExternalObject;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="BaseTheme"/> property.
		/// </summary>
		internal const string BaseThemePropertyName = "BaseTheme";

		/// <summary>
		/// Starts at the enum's default value; setting BaseTheme reloads every Default* field from
		/// the resolver and re-resolves the Actual values.
		/// </summary>
		private Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme;

		/// <summary>
		/// Set while Toggle or the IsChecked handler changes IsChecked/IsIndeterminate, so their
		/// PropertyUpdatedOverride cases skip their own view update and only one UpdateCheckedState
		/// call runs for the whole change.
		/// </summary>
		private bool _duringToggle;
		
		
		/// <summary>
		/// A string constant representing the name of the <see cref="UncheckedBackgroundColor"/> property.
		/// </summary>
		internal const string UncheckedBackgroundColorPropertyName = "UncheckedBackgroundColor";

		private System.Windows.Media.Brush _uncheckedBackgroundColor;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualUncheckedBackgroundColor"/> property.
		/// </summary>
		internal const string ActualUncheckedBackgroundColorPropertyName = "ActualUncheckedBackgroundColor";

		private System.Windows.Media.Brush _actualUncheckedBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, BrushUtil.FromArgb(0x00, 0x00, 0x00, 0x00), BrushUtil.FromArgb(0x00, 0x00, 0x00, 0x00));
		
		/// <summary>
		/// A string constant representing the name of the <see cref="CheckedBackgroundColor"/> property.
		/// </summary>
		internal const string CheckedBackgroundColorPropertyName = "CheckedBackgroundColor";

		private System.Windows.Media.Brush _checkedBackgroundColor;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="TickColor"/> property.
		/// </summary>
		internal const string TickColorPropertyName = "TickColor";

		private System.Windows.Media.Brush _tickColor;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualTickColor"/> property.
		/// </summary>
		internal const string ActualTickColorPropertyName = "ActualTickColor";

		/// <summary>
		/// Actual* fields start from the resolver's values for _initialTheme, so the view has
		/// usable values before any property is set or any BaseTheme is chosen.
		/// </summary>
		private System.Windows.Media.Brush _actualTickColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, TickColorPropertyName);

		/// <summary>
		/// Default* fields hold the theme values that a null brush or NaN number falls back to;
		/// UpdateDefaults overwrites all of them when BaseTheme changes.
		/// </summary>
		internal string DefaultCheckPath = Resolver.GetStringValue(_initialTheme, "CheckPath");
		
		internal System.Windows.Media.Brush DefaultUncheckedBorderColor = Resolver.GetBrushValue(_initialTheme, "UncheckedBorderColor");
		
		internal System.Windows.Media.Brush DefaultCheckedBorderColor = Resolver.GetBrushValue(_initialTheme, "CheckedBorderColor");
		
		internal double DefaultBorderWidth = Resolver.GetDoubleValue(_initialTheme, "BorderWidth");
		
		internal System.Windows.Media.Brush DefaultCheckedBackgroundColor = Resolver.GetBrushValue(_initialTheme, "CheckedBackgroundColor");
		
		internal double DefaultCornerRadius = Resolver.GetDoubleValue(_initialTheme, "CornerRadius");
		
		internal System.Windows.Media.Brush DefaultTickColor = Resolver.GetBrushValue(_initialTheme, "TickColor");
		
		internal double DefaultTickStrokeWidth = Resolver.GetDoubleValue(_initialTheme, "TickStrokeWidth");
		
		internal System.Windows.Media.Brush DefaultUncheckedBackgroundColor = Resolver.GetBrushValue(_initialTheme, "UncheckedBackgroundColor");
		
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualCheckPath"/> property.
		/// </summary>
		internal const string ActualCheckPathPropertyName = "ActualCheckPath";

		private string _actualCheckPath = ThemeResolver.ResolveString(_initialTheme, Resolver, "CheckPath");
		
		/// <summary>
		/// A string constant representing the name of the <see cref="UncheckedBorderColor"/> property.
		/// </summary>
		internal const string UncheckedBorderColorPropertyName = "UncheckedBorderColor";

		private System.Windows.Media.Brush _uncheckedBorderColor;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="CheckedBorderColor"/> property.
		/// </summary>
		internal const string CheckedBorderColorPropertyName = "CheckedBorderColor";

		private System.Windows.Media.Brush _checkedBorderColor;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualUncheckedBorderColor"/> property.
		/// </summary>
		internal const string ActualUncheckedBorderColorPropertyName = "ActualUncheckedBorderColor";

		private System.Windows.Media.Brush _actualUncheckedBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, UncheckedBorderColorPropertyName);
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualCheckedBorderColor"/> property.
		/// </summary>
		internal const string ActualCheckedBorderColorPropertyName = "ActualCheckedBorderColor";

		private System.Windows.Media.Brush _actualCheckedBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, CheckedBorderColorPropertyName);
		
		/// <summary>
		/// A string constant representing the name of the <see cref="BorderWidth"/> property.
		/// </summary>
		internal const string BorderWidthPropertyName = "BorderWidth";

		/// <summary>
		/// NaN marks "not set": while BorderWidth is NaN, ActualBorderWidth takes
		/// DefaultBorderWidth. Because NaN != NaN is true in C#, assigning NaN again still raises a
		/// change notification.
		/// </summary>
		private double _borderWidth = double.NaN;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualBorderWidth"/> property.
		/// </summary>
		internal const string ActualBorderWidthPropertyName = "ActualBorderWidth";

		private double _actualBorderWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, BorderWidthPropertyName);
		
		/// <summary>
		/// A string constant representing the name of the <see cref="CornerRadius"/> property.
		/// </summary>
		internal const string CornerRadiusPropertyName = "CornerRadius";

		/// <summary>
		/// NaN means not set; ActualCornerRadius then falls back to DefaultCornerRadius.
		/// </summary>
		private double _cornerRadius = double.NaN;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="TickStrokeWidth"/> property.
		/// </summary>
		internal const string TickStrokeWidthPropertyName = "TickStrokeWidth";

		/// <summary>
		/// NaN means not set; ActualTickStrokeWidth then falls back to DefaultTickStrokeWidth.
		/// </summary>
		private double _tickStrokeWidth = double.NaN;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualTickStrokeWidth"/> property.
		/// </summary>
		internal const string ActualTickStrokeWidthPropertyName = "ActualTickStrokeWidth";

		private double _actualTickStrokeWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, TickStrokeWidthPropertyName);
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualCornerRadius"/> property.
		/// </summary>
		internal const string ActualCornerRadiusPropertyName = "ActualCornerRadius";

		private double _actualCornerRadius = ThemeResolver.ResolveDouble(_initialTheme, Resolver, CornerRadiusPropertyName);
		
		/// <summary>
		/// A string constant representing the name of the <see cref="ActualCheckedBackgroundColor"/> property.
		/// </summary>
		internal const string ActualCheckedBackgroundColorPropertyName = "ActualCheckedBackgroundColor";

		private System.Windows.Media.Brush _actualCheckedBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, CheckedBackgroundColorPropertyName);
		
		
		/// <summary>
		/// A string constant representing the name of the <see cref="Value"/> property.
		/// </summary>
		internal const string ValuePropertyName = "Value";

		/// <summary>
		/// Compared by reference in its setter, so assigning a freshly boxed value equal to the old
		/// one (for example, two separate boxes of 5) still counts as a change.
		/// </summary>
		private object _value;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="IsFocused"/> property.
		/// </summary>
		internal const string IsFocusedPropertyName = "IsFocused";

		private bool _isFocused;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="LabelPosition"/> property.
		/// </summary>
		internal const string LabelPositionPropertyName = "LabelPosition";

		private CheckboxLabelPosition _labelPosition;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="DisableRipple"/> property.
		/// </summary>
		internal const string DisableRipplePropertyName = "DisableRipple";

		private bool _disableRipple;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="IsChecked"/> property.
		/// </summary>
		internal const string IsCheckedPropertyName = "IsChecked";

		private bool _isChecked;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="IsIndeterminate"/> property.
		/// </summary>
		internal const string IsIndeterminatePropertyName = "IsIndeterminate";

		private bool _isIndeterminate;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="IsDisabled"/> property.
		/// </summary>
		internal const string IsDisabledPropertyName = "IsDisabled";

		private bool _isDisabled;
		
		/// <summary>
		/// A string constant representing the name of the <see cref="DisableTransitions"/> property.
		/// </summary>
		internal const string DisableTransitionsPropertyName = "DisableTransitions";

		private bool _disableTransitions;

		/// <summary>
		/// Animates the box background and border from the unchecked colors to the checked colors.
		/// It captures the Actual colors at creation, so it is discarded and rebuilt when those
		/// colors change.
		/// </summary>
		private Infragistics.IKeyFrameAnimation _checkBackgroundAnimation;

		/// <summary>
		/// Animates the tick's stroke offset from 24 to 0 and its opacity from 0 to 1, running
		/// alongside the background animation with the same timing.
		/// </summary>
		private Infragistics.IKeyFrameAnimation _checkMarkAnimation;


		/// <summary>
		/// Builds the wrapper around this model and notifies it through
		/// OnImplementation_PropertyChanged before handing it back.
		/// </summary>
		internal virtual XamCheckbox CreateExternalObject()
		{
			var xam = new XamCheckbox(this);
			xam.OnImplementation_PropertyChanged(string.Empty);
			return xam;
		}


		/// <summary>
		/// Gets the XamCheckbox object that
		/// has been created and has this object as its implementation.
		/// </summary>
		/// <value>A XamCheckbox object.</value>
		object IWidgetInternalObject.ExternalObject
		{
			get
			{
				// Returns the existing wrapper when the field is set, otherwise a newly created
				// one.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="Checkbox"/> class.
		/// </summary>
		public Checkbox()
		{
			// Model is assigned before OnInit so the view can already reach this model while it
			// initializes.
			var view = new CheckboxView();
			view.Model = this;
			this.View = view;
			this.View.OnInit();
		}

		[DontObfuscate]
		protected internal ICheckboxView View { get; set; }

		/// <summary>
		/// The different built-in theme palettes that can be used to visually style the control.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
        {
			get
            {
                return this._baseTheme;
            }
			set
            {
				Infragistics.Controls.Theming.Implementation.BaseControlTheme oldValue = this._baseTheme;
				this._baseTheme = value;
				// Brushes and enum values compare with !=, so notification and theme reloading run
				// only when the value actually differs.
				if (oldValue != this._baseTheme)
				{
					this.OnPropertyChanged(Checkbox.BaseThemePropertyName, oldValue, value);
				}
            }
        }
		/// <summary>
		/// The event fires before PropertyUpdatedOverride, so PropertyChanged listeners see the new
		/// value before the dependent Actual values and view state are refreshed.
		/// </summary>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			
			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
			this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}


		

		/// <summary>
		/// Recomputes every Actual value from the settable value or the theme default. Each Actual
		/// setter notifies only when its value changes, so only affected view parts repaint.
		/// ActualCheckPath has no settable counterpart and always takes the theme default.
		/// </summary>
		private void UpdateCheckboxTheme()
        {
			this.ActualTickColor = this.TickColor ?? this.DefaultTickColor;
			this.ActualUncheckedBorderColor = this.UncheckedBorderColor ?? this.DefaultUncheckedBorderColor;
			this.ActualCheckedBorderColor = this.CheckedBorderColor ?? this.DefaultCheckedBorderColor;
			this.ActualBorderWidth = !double.IsNaN(this.BorderWidth) ? this.BorderWidth : this.DefaultBorderWidth;
			this.ActualCheckedBackgroundColor = this.CheckedBackgroundColor ?? this.DefaultCheckedBackgroundColor;
			this.ActualUncheckedBackgroundColor = this.UncheckedBackgroundColor ?? this.DefaultUncheckedBackgroundColor;
			this.ActualCornerRadius = !double.IsNaN(this.CornerRadius) ? this.CornerRadius : this.DefaultCornerRadius;
			this.ActualTickStrokeWidth = !double.IsNaN(this.TickStrokeWidth) ? this.TickStrokeWidth : this.DefaultTickStrokeWidth;
			this.ActualCheckPath = this.DefaultCheckPath;
        }

		/// <summary>
		/// Central dispatcher for side effects: settable values cascade into Actual values, and
		/// Actual values cascade into view updates through further calls to this method.
		/// </summary>
		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			switch (propertyName)
			{
				case BaseThemePropertyName:
					// UpdateDefaults must run first; otherwise UpdateCheckboxTheme would fall back
					// to the previous theme's defaults.
					this.UpdateDefaults(this.BaseTheme);
					this.UpdateCheckboxTheme();
					break;
				case TickColorPropertyName:
					this.ActualTickColor = this.TickColor ?? this.DefaultTickColor;
					break;
				case UncheckedBorderColorPropertyName:
					this.ActualUncheckedBorderColor = this.UncheckedBorderColor ?? this.DefaultUncheckedBorderColor;
					break;
				case CheckedBorderColorPropertyName:
					this.ActualCheckedBorderColor = this.CheckedBorderColor ?? this.DefaultCheckedBorderColor;
					break;
				case BorderWidthPropertyName:
					this.ActualBorderWidth = !double.IsNaN(this.BorderWidth) ? this.BorderWidth : this.DefaultBorderWidth;
					break;
				case CheckedBackgroundColorPropertyName:
					this.ActualCheckedBackgroundColor = this.CheckedBackgroundColor ?? this.DefaultCheckedBackgroundColor;
					break;
				case UncheckedBackgroundColorPropertyName:
					this.ActualUncheckedBackgroundColor = this.UncheckedBackgroundColor ?? this.DefaultUncheckedBackgroundColor;
					break;
				case CornerRadiusPropertyName:
					this.ActualCornerRadius = !double.IsNaN(this.CornerRadius) ? this.CornerRadius : this.DefaultCornerRadius;
					break;
				case TickStrokeWidthPropertyName:
					this.ActualTickStrokeWidth = !double.IsNaN(this.TickStrokeWidth) ? this.TickStrokeWidth : this.DefaultTickStrokeWidth;
					break;
				// Tick color and width changes only restyle the check shape; they do not touch the
				// animations.
				case ActualTickStrokeWidthPropertyName:
				case ActualTickColorPropertyName:
					this.UpdateCheckmark();
					break;
				case ActualCheckedBackgroundColorPropertyName:
				case ActualUncheckedBackgroundColorPropertyName:
				case ActualUncheckedBorderColorPropertyName:
				case ActualCheckedBorderColorPropertyName:
				case ActualBorderWidthPropertyName:
					// Box colors and border width are baked into the keyframes, so both animations
					// are cancelled and cleared here, and UpdateCheckedState's EnsureAnimations
					// call rebuilds them with the new values.
					if (this._checkBackgroundAnimation != null)
                    {
						this._checkBackgroundAnimation.Cancel();
                    }
					if (this._checkMarkAnimation != null)
                    {
						this._checkMarkAnimation.Cancel();
                    }
					this._checkBackgroundAnimation = null;
					this._checkMarkAnimation = null;
					this.UpdateBox();
					{
						// Transitions are turned off temporarily so the new colors are applied at
						// once rather than animated, then the caller's setting is restored. The
						// two assignments each raise a DisableTransitions change notification.
						var oldDisableTransitions = this.DisableTransitions;
						this.DisableTransitions = true;
						this.UpdateCheckedState(this.IsIndeterminate);
						this.DisableTransitions = oldDisableTransitions;
					}
                    break;
				case ActualCornerRadiusPropertyName:
					this.UpdateBox();
					break;
				case ActualCheckPathPropertyName:
					this.View.UpdateCheckShape();
					break;
				case IsCheckedPropertyName:
					// Handles IsChecked being set directly rather than through Toggle. It clears
					// IsIndeterminate under _duringToggle so that case does not also repaint, then
					// applies the state without animation. Passing the earlier indeterminate flag
					// makes UpdateCheckedState take its immediate path even if transitions are
					// enabled.
					if (!this._duringToggle)
                    {
						var wasIndeterminateTooLolzOhNoAsdf = this.IsIndeterminate;
						this._duringToggle = true;
						this.IsIndeterminate = false;
						this._duringToggle = false;
						var oldDisableTransitions = this.DisableTransitions;
						this.DisableTransitions = true;
						this.UpdateCheckedState(wasIndeterminateTooLolzOhNoAsdf);
						this.DisableTransitions = oldDisableTransitions;
                    }
					break;
				case IsIndeterminatePropertyName:
					if (!this._duringToggle)
                    {
						// oldValue is the boxed previous bool, passed as wasIndeterminate. Going
						// from indeterminate to not indeterminate therefore takes the immediate
						// path instead of animating.
						this.UpdateCheckedState((bool)oldValue);
                    }
					break;
				case DisableRipplePropertyName:
					this.View.Ripple.IsDisabled = this.DisableRipple;
					break;
			}
		}

		/// <summary>
		/// Applies corner radius, border width and the colors chosen by IsChecked alone. An
		/// indeterminate state is painted by UpdateCheckedState instead. The method returns early
		/// while the view has not yet created the box or border.
		/// </summary>
		private void UpdateBox()
        {
			var box = this.View.Box;
			var border = this.View.Border;
			if (box == null || border == null)
            {
				return;
            }
			NativeUI.SetBorderRadius(box, new System.Windows.CornerRadius(this.ActualCornerRadius));
			NativeUI.SetBorderRadius(border, new System.Windows.CornerRadius(this.ActualCornerRadius));
			// Themes whose BorderWidth is NaN leave the border thickness as the view already has
			// it.
			if (!(double.IsNaN(this.ActualBorderWidth)))
            {
				NativeUI.SetBorderWidth(border, new System.Windows.Thickness(this.ActualBorderWidth));
            }
			if (this.IsChecked)
			{
				NativeUI.SetBackgroundColor(box, this.ActualCheckedBackgroundColor);
				NativeUI.SetBorderColor(border, this.ActualCheckedBorderColor);
			}
			else
			{
				NativeUI.SetBackgroundColor(box, this.ActualUncheckedBackgroundColor);
				NativeUI.SetBorderColor(border, this.ActualUncheckedBorderColor);
			}
		}


		/// <summary>
		/// Returns early while the check shape does not exist yet; the values are applied again on
		/// the next Actual tick change.
		/// </summary>
		private void UpdateCheckmark()
        {
			var checkShape = this.View.CheckShape;
			if (checkShape == null)
            {
				return;
            }
			NativeUI.SetStroke(checkShape, this.ActualTickColor);
			NativeUI.SetStrokeWidth(checkShape, this.ActualTickStrokeWidth);
        }

		internal bool RefreshingDefaults { get; set; }

		public System.Windows.Media.Brush UncheckedBackgroundColor
		{
			get
			{
				return this._uncheckedBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._uncheckedBackgroundColor;
				this._uncheckedBackgroundColor = value;
				if (oldValue != this._uncheckedBackgroundColor)
				{
					this.OnPropertyChanged(Checkbox.UncheckedBackgroundColorPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush ActualUncheckedBackgroundColor
		{
			get
			{
				return this._actualUncheckedBackgroundColor;
			}
			private set
			{
				System.Windows.Media.Brush oldValue = this._actualUncheckedBackgroundColor;
				this._actualUncheckedBackgroundColor = value;
				if (oldValue != this._actualUncheckedBackgroundColor)
				{
					this.OnPropertyChanged(Checkbox.ActualUncheckedBackgroundColorPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush CheckedBackgroundColor
		{
			get
			{
				return this._checkedBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._checkedBackgroundColor;
				this._checkedBackgroundColor = value;
				if (oldValue != this._checkedBackgroundColor)
				{
					this.OnPropertyChanged(Checkbox.CheckedBackgroundColorPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush TickColor
		{
			get
			{
				return this._tickColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._tickColor;
				this._tickColor = value;
				if (oldValue != this._tickColor)
				{
					this.OnPropertyChanged(Checkbox.TickColorPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush ActualTickColor
		{
			get
			{
				return this._actualTickColor;
			}
			internal set
			{
				System.Windows.Media.Brush oldValue = this._actualTickColor;
				this._actualTickColor = value;
				if (oldValue != this._actualTickColor)
				{
					this.OnPropertyChanged(Checkbox.ActualTickColorPropertyName, oldValue, value);
				}
			}
		}

		public System.Windows.Media.Brush UncheckedBorderColor
		{
			get
			{
				return this._uncheckedBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._uncheckedBorderColor;
				this._uncheckedBorderColor = value;
				if (oldValue != this._uncheckedBorderColor)
				{
					this.OnPropertyChanged(Checkbox.UncheckedBorderColorPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush CheckedBorderColor
		{
			get
			{
				return this._checkedBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._checkedBorderColor;
				this._checkedBorderColor = value;
				if (oldValue != this._checkedBorderColor)
				{
					this.OnPropertyChanged(Checkbox.CheckedBorderColorPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Uses the property-name constants as lookup keys, which match the keys of the static
		/// theme tables; the check path key is written out because it has no settable property
		/// constant.
		/// </summary>
		private void UpdateDefaults(Infragistics.Controls.Theming.Implementation.BaseControlTheme theme)
		{
			this.DefaultCheckPath = Resolver.GetStringValue(theme, "CheckPath");
			this.DefaultUncheckedBorderColor = Resolver.GetBrushValue(theme, UncheckedBorderColorPropertyName);
			this.DefaultCheckedBorderColor = Resolver.GetBrushValue(theme, CheckedBorderColorPropertyName);
			this.DefaultBorderWidth = Resolver.GetDoubleValue(theme, BorderWidthPropertyName);
			this.DefaultCheckedBackgroundColor = Resolver.GetBrushValue(theme, CheckedBackgroundColorPropertyName);
			this.DefaultCornerRadius = Resolver.GetDoubleValue(theme, CornerRadiusPropertyName);
			this.DefaultTickColor = Resolver.GetBrushValue(theme, TickColorPropertyName);
			this.DefaultTickStrokeWidth = Resolver.GetDoubleValue(theme, TickStrokeWidthPropertyName);
			this.DefaultUncheckedBackgroundColor = Resolver.GetBrushValue(theme, UncheckedBackgroundColorPropertyName);
		}

		internal string ActualCheckPath
		{
			get
			{
				return this._actualCheckPath;
			}
			private set
			{
				string oldValue = this._actualCheckPath;
				this._actualCheckPath = value;
				if (oldValue != this._actualCheckPath)
				{
					this.OnPropertyChanged(Checkbox.ActualCheckPathPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush ActualUncheckedBorderColor
		{
			get
			{
				return this._actualUncheckedBorderColor;
			}
			internal set
			{
				System.Windows.Media.Brush oldValue = this._actualUncheckedBorderColor;
				this._actualUncheckedBorderColor = value;
				if (oldValue != this._actualUncheckedBorderColor)
				{
					this.OnPropertyChanged(Checkbox.ActualUncheckedBorderColorPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush ActualCheckedBorderColor
		{
			get
			{
				return this._actualCheckedBorderColor;
			}
			internal set
			{
				System.Windows.Media.Brush oldValue = this._actualCheckedBorderColor;
				this._actualCheckedBorderColor = value;
				if (oldValue != this._actualCheckedBorderColor)
				{
					this.OnPropertyChanged(Checkbox.ActualCheckedBorderColorPropertyName, oldValue, value);
				}
			}
		}
		public double BorderWidth
		{
			get
			{
				return this._borderWidth;
			}
			set
			{
				double oldValue = this._borderWidth;
				this._borderWidth = value;
				if (oldValue != this._borderWidth)
				{
					this.OnPropertyChanged(Checkbox.BorderWidthPropertyName, oldValue, value);
				}
			}
		}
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
					this.OnPropertyChanged(Checkbox.ActualBorderWidthPropertyName, oldValue, value);
				}
			}
		}
		public double CornerRadius
		{
			get
			{
				return this._cornerRadius;
			}
			set
			{
				double oldValue = this._cornerRadius;
				this._cornerRadius = value;
				if (oldValue != this._cornerRadius)
				{
					this.OnPropertyChanged(Checkbox.CornerRadiusPropertyName, oldValue, value);
				}
			}
		}
		public double TickStrokeWidth
		{
			get
			{
				return this._tickStrokeWidth;
			}
			set
			{
				double oldValue = this._tickStrokeWidth;
				this._tickStrokeWidth = value;
				if (oldValue != this._tickStrokeWidth)
				{
					this.OnPropertyChanged(Checkbox.TickStrokeWidthPropertyName, oldValue, value);
				}
			}
		}
		public double ActualTickStrokeWidth
		{
			get
			{
				return this._actualTickStrokeWidth;
			}
			// Unlike the other Actual setters this one is public, and a direct assignment is
			// overwritten the next time TickStrokeWidth or BaseTheme changes.
			set
			{
				double oldValue = this._actualTickStrokeWidth;
				this._actualTickStrokeWidth = value;
				if (oldValue != this._actualTickStrokeWidth)
				{
					this.OnPropertyChanged(Checkbox.ActualTickStrokeWidthPropertyName, oldValue, value);
				}
			}
		}
		public double ActualCornerRadius
		{
			get
			{
				return this._actualCornerRadius;
			}
			internal set
			{
				double oldValue = this._actualCornerRadius;
				this._actualCornerRadius = value;
				if (oldValue != this._actualCornerRadius)
				{
					this.OnPropertyChanged(Checkbox.ActualCornerRadiusPropertyName, oldValue, value);
				}
			}
		}
		public System.Windows.Media.Brush ActualCheckedBackgroundColor
		{
			get
			{
				return this._actualCheckedBackgroundColor;
			}
			internal set
			{
				System.Windows.Media.Brush oldValue = this._actualCheckedBackgroundColor;
				this._actualCheckedBackgroundColor = value;
				if (oldValue != this._actualCheckedBackgroundColor)
				{
					this.OnPropertyChanged(Checkbox.ActualCheckedBackgroundColorPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets and sets the current checkbox value.
		/// </summary>
		public object Value
		{
			get
			{
				return this._value;
			}
			set
			{
				object oldValue = this._value;
				this._value = value;
				if (oldValue != this._value)
				{
					this.OnPropertyChanged(Checkbox.ValuePropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets and sets whether the Checkbox has focus.
		/// </summary>
		[TSClientName("focused")]
		[JSClientName("focused")]
		public bool IsFocused
		{
			get
			{
				return this._isFocused;
			}
			set
			{
				bool oldValue = this._isFocused;
				this._isFocused = value;
				if (oldValue != this._isFocused)
				{
					this.OnPropertyChanged(Checkbox.IsFocusedPropertyName, oldValue, value);
				}
			}
		}
		public event CheckboxChangeEventHandler Change;

		/// <summary>
		/// Gets and sets the position of the label associated with the checkbox.
		/// </summary>
		public CheckboxLabelPosition LabelPosition
		{
			get
			{
				return this._labelPosition;
			}
			set
			{
				CheckboxLabelPosition oldValue = this._labelPosition;
				this._labelPosition = value;
				if (oldValue != this._labelPosition)
				{
					this.OnPropertyChanged(Checkbox.LabelPositionPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Sets whether to disable the ripple effect that occurs on mouseclick.
		/// </summary>
		public bool DisableRipple
		{
			get
			{
				return this._disableRipple;
			}
			set
			{
				bool oldValue = this._disableRipple;
				this._disableRipple = value;
				if (oldValue != this._disableRipple)
				{
					this.OnPropertyChanged(Checkbox.DisableRipplePropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets and sets the state of the checkbox.
		/// </summary>
		[TSClientName("checked")]
		[JSClientName("checked")]
		public bool IsChecked
		{
			get
			{
				return this._isChecked;
			}
			set
			{
				bool oldValue = this._isChecked;
				this._isChecked = value;
				if (oldValue != this._isChecked)
				{
					this.OnPropertyChanged(Checkbox.IsCheckedPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets and sets whether the XamCheckbox is in the indeterminate state.
		/// </summary>
		[TSClientName("indeterminate")]
		[JSClientName("indeterminate")]
		public bool IsIndeterminate
		{
			get
			{
				return this._isIndeterminate;
			}
			set
			{
				bool oldValue = this._isIndeterminate;
				this._isIndeterminate = value;
				if (oldValue != this._isIndeterminate)
				{
					this.OnPropertyChanged(Checkbox.IsIndeterminatePropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets and sets whether the Checkbox is disabled.
		/// </summary>
		[TSClientName("disabled")]
		[JSClientName("disabled")]
		public bool IsDisabled
		{
			get
			{
				return this._isDisabled;
			}
			set
			{
				bool oldValue = this._isDisabled;
				this._isDisabled = value;
				if (oldValue != this._isDisabled)
				{
					this.OnPropertyChanged(Checkbox.IsDisabledPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Sets whether to disable the check transition effect when the checkbox is checked.
		/// </summary>
		public bool DisableTransitions
		{
			get
			{
				return this._disableTransitions;
			}
			set
			{
				bool oldValue = this._disableTransitions;
				this._disableTransitions = value;
				if (oldValue != this._disableTransitions)
				{
					this.OnPropertyChanged(Checkbox.DisableTransitionsPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Builds the animations once the view exists and seeds the ripple colors. Both states use
		/// the checked background at 0.6 opacity. The second color comes from the checked
		/// background when checked and from the unchecked border otherwise, both at 0.1 opacity.
		/// </summary>
		internal void OnViewReady()
		{
			this.EnsureAnimations();
			if (this.IsChecked)
			{
				this.View.UpdateRippleColors(this.ActualCheckedBackgroundColor.ModifyOpacity(0.6), this.ActualCheckedBackgroundColor.ModifyOpacity(0.1));
			}
			else 
			{
				this.View.UpdateRippleColors(this.ActualCheckedBackgroundColor.ModifyOpacity(0.6), this.ActualUncheckedBorderColor.ModifyOpacity(0.1));
			}
		}

		/// <summary>
		/// Returns a new timing object on each read, so the two animations never share one
		/// instance. Duration 300 with linear easing.
		/// </summary>
		private AnimationKeyFrameEffectTiming CheckAnimationTiming
        {
			get
            {
				return new AnimationKeyFrameEffectTiming() {
					Duration = 300,
					Easing = KeyFrameEffectEasing.Linear
				};
            }
        }

		/// <summary>
		/// Creates both animations only when the background animation is missing. They are created
		/// and cleared together, so checking that one field covers both. The view refreshes its
		/// default values just before the first keyframes read the Actual colors.
		/// </summary>
		private void EnsureAnimations()
        {
			this.View.EnsureAnimationFactory();
			bool defaultsUpdated = false;
			if (this._checkBackgroundAnimation == null)
            {
                if (!defaultsUpdated)
                {
					defaultsUpdated = true;
					this.View.RefreshDefaultValues();
				}
                this._checkBackgroundAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(this.View.CreateCheckBackgroundEffect(this.CheckAnimationTiming)
					.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, this.ActualUncheckedBackgroundColor),
						new AnimationKeyFrameProperty(UIElementPropertyId.BorderColor, this.ActualUncheckedBorderColor))
					.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, this.ActualCheckedBackgroundColor),
						new AnimationKeyFrameProperty(UIElementPropertyId.BorderColor, this.ActualCheckedBorderColor)));
                this._checkMarkAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(this.View.CreateCheckMarkEffect(this.CheckAnimationTiming)
					.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.StrokeOffset, 24d),
						new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 0d))
					.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.StrokeOffset, 0d),
						new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 1d)));
            }
        }

		/// <summary>
		/// Cycles the state: unchecked becomes checked, checked becomes unchecked, and
		/// indeterminate becomes unchecked. For indeterminate, IsChecked is first forced to true
		/// and then inverted to false, and the immediate path is taken. A disabled checkbox ignores
		/// the call entirely.
		/// </summary>
		[DontObfuscate]
		internal void Toggle()
		{
			if (this.IsDisabled)
			{
				return;
			}


			this.EnsureAnimations();

			// Focus is cleared before the state changes.
			this.IsFocused = false;

			// Suppresses the IsChecked/IsIndeterminate handlers so the three property writes below
			// produce a single UpdateCheckedState call with animation enabled.
			this._duringToggle = true;
			bool wasIndeterminateTooLolzOhNoAsdf = false;
			if (this.IsIndeterminate)
			{
				wasIndeterminateTooLolzOhNoAsdf = true;
				this.IsChecked = true;
			}
			this.IsIndeterminate = false;
			this.IsChecked = !this.IsChecked;
			this._duringToggle = false;
			this.UpdateCheckedState(wasIndeterminateTooLolzOhNoAsdf);

			// Raised only after both flags are settled and the view has been updated; the args
			// carry the final state.
			if (this.Change != null)
			{
				CheckboxChangeEventArgs args = new CheckboxChangeEventArgs();
				args.IsChecked = this.IsChecked;
				args.IsIndeterminate = this.IsIndeterminate;
				this.Change(this, args);
			}
		}
		/// <summary>
		/// Shows the current state. Indeterminate is drawn as checked, with the tick rotated 45
		/// degrees about the box center and its stroke offset at 46. When transitions are off, the
		/// state is indeterminate or the previous state was indeterminate, the final values are set
		/// directly. Otherwise both animations run forward toward checked or backward toward
		/// unchecked.
		/// </summary>
		private void UpdateCheckedState(bool wasIndeterminate)
        {
			this.EnsureAnimations();
			bool showAsChecked = this.IsChecked;
			if (this.IsIndeterminate)
            {
				showAsChecked = true;
            }
			// The sign encodes direction: +1 plays toward the checked keyframe and -1 toward the
			// unchecked one.
			double playbackRate = 1;
			if (!showAsChecked)
				playbackRate = -1;
            
			if (showAsChecked)
			{
				this.View.UpdateRippleColors(this.ActualCheckedBackgroundColor.ModifyOpacity(0.6), this.ActualCheckedBackgroundColor.ModifyOpacity(0.1));
			}
			else
			{
				this.View.UpdateRippleColors(this.ActualCheckedBackgroundColor.ModifyOpacity(0.6), this.ActualUncheckedBorderColor.ModifyOpacity(0.1));
			}
			if (!this.IsIndeterminate)
            {
				// Removes any rotation left over from an indeterminate state before the tick is
				// shown or animated normally.
				NativeUI.SetTransform(this.View.CheckShape, null);
            }
			if (this.DisableTransitions || this.IsIndeterminate || wasIndeterminate)
			{
				var box = this.View.Box;
				var border = this.View.Border;
				var checkShape = this.View.CheckShape;

				if (this.IsIndeterminate)
				{
					// The rotation pivots on half the box's current size, for example a 20x20 box
					// rotates about (10, 10).
					var transform = new System.Windows.Media.TransformGroup();
					System.Windows.Size boxSize = this.View.GetBoxSize();
					transform.Children.Add(new System.Windows.Media.RotateTransform(45, boxSize.Width / 2, boxSize.Height / 2));
					NativeUI.SetBackgroundColor(box, this.ActualCheckedBackgroundColor);
					NativeUI.SetBorderColor(border, this.ActualCheckedBorderColor);
					NativeUI.SetOpacity(checkShape, 1);
					NativeUI.SetStrokeOffset(checkShape, 46);
					NativeUI.SetTransform(checkShape, transform);
				}
				else if (showAsChecked)
				{
					
					// These direct values match the animations' last keyframe (offset 0, opacity
					// 1), so a later animation starts from a consistent state.
					NativeUI.SetBackgroundColor(box, this.ActualCheckedBackgroundColor);
					NativeUI.SetBorderColor(border, this.ActualCheckedBorderColor);
					NativeUI.SetOpacity(checkShape, 1);
					NativeUI.SetStrokeOffset(checkShape, 0);
				}
				else
				{
					NativeUI.SetBackgroundColor(box, this.ActualUncheckedBackgroundColor);
					NativeUI.SetBorderColor(border, this.ActualUncheckedBorderColor);
					NativeUI.SetOpacity(checkShape, 0);
					// Matches the first keyframe (offset 24, opacity 0).
					NativeUI.SetStrokeOffset(checkShape, 24);
				}
                // Running animations are cancelled so they do not keep driving the properties that
                // were just set directly.
                if (this._checkBackgroundAnimation.PlayState == KeyFrameAnimationPlayState.Running)
                {
					this._checkBackgroundAnimation.Cancel();
                }
                if (this._checkMarkAnimation.PlayState == KeyFrameAnimationPlayState.Running)
                {
					this._checkMarkAnimation.Cancel();
                }
				return;
			}
			// && binds tighter than ||, so this reverses when the requested direction and the
			// animation's current playback rate have opposite signs. Otherwise the animation plays
			// in its current direction.
			if (playbackRate > 0 && this._checkBackgroundAnimation.PlaybackRate < 0 || playbackRate < 0 && this._checkBackgroundAnimation.PlaybackRate > 0)
            {
				this._checkBackgroundAnimation.Reverse();
				// The continuation runs on the caller's synchronization context;
				// TaskScheduler.FromCurrentSynchronizationContext throws if there is none, so this
				// path needs one. The field is read again when the continuation runs, so if the
				// animation was cleared in the meantime, CommitStyles is skipped.
				this._checkBackgroundAnimation.Finished.ContinueWith((t) => {
                    if (this._checkBackgroundAnimation != null)
                    {
						this._checkBackgroundAnimation.CommitStyles();
                    } }, TaskScheduler.FromCurrentSynchronizationContext());
                this._checkMarkAnimation.Reverse();
				this._checkMarkAnimation.Finished.ContinueWith((t) => {
                    if (this._checkMarkAnimation != null)
                    {
						this._checkMarkAnimation.CommitStyles();
                    } }, TaskScheduler.FromCurrentSynchronizationContext());
			}
            else
            {
				this._checkBackgroundAnimation.Play();
				this._checkBackgroundAnimation.Finished.ContinueWith((t) => {
                    if (this._checkBackgroundAnimation != null)
                    {
						this._checkBackgroundAnimation.CommitStyles();
                    } }, TaskScheduler.FromCurrentSynchronizationContext());
				this._checkMarkAnimation.Play();
				this._checkMarkAnimation.Finished.ContinueWith((t) => {
                    if (this._checkMarkAnimation != null)
                    {
						this._checkMarkAnimation.CommitStyles();
                    } }, TaskScheduler.FromCurrentSynchronizationContext());
			}
		}

		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;


		/// <summary>
		/// Called when the Visual Element has been detached from the UI.
		/// </summary>
		[DontObfuscate]
		public void OnDetachedFromUI()
		{
			this.View.OnDetachedFromUI();
		}

		/// <summary>
		/// Called when the Visual Element has been attached to the UI.
		/// </summary>
		[DontObfuscate]
		public void OnAttachedToUI()
		{
			this.View.OnAttachedToUI();
		}

		/// <summary>
		/// Only the indeterminate state needs work here. UpdateCheckedState then takes its
		/// immediate path, which applies the rotation using the box size available at this point.
		/// </summary>
		[DontObfuscate]
        internal void OnContentReady()
        {
            if (this.IsIndeterminate)
            {
				this.UpdateCheckedState(false);
            }
        }

		/// <summary>
		/// Validity is delegated entirely to the view's readiness.
		/// </summary>
		protected virtual bool IsValid()
		{
			return this.View.Ready();
		}

		[JAVASuppressWidgetMember]
		public Infragistics.Controls.Inputs.ExportData.CheckboxVisualModelExport ExportVisualModel()
        {
			return this.Export();
        }
		public string ExportSerializedVisualModel()
        {
			return this.Export().Serialize();
        }
		/// <summary>
		/// Snapshot of resolved brushes, converted via AppearanceHelper.FromBrushExtended, plus
		/// numeric and state values. Width and radius values appear both as set and as resolved.
		/// The settable brushes, LabelPosition, DisableTransitions and the check path are not
		/// included.
		/// </summary>
		internal Infragistics.Controls.Inputs.ExportData.CheckboxVisualModelExport Export()
        {
			return new Infragistics.Controls.Inputs.ExportData.CheckboxVisualModelExport {
			
			BaseTheme = this.BaseTheme,
			ActualUncheckedBackgroundColor = AppearanceHelper.FromBrushExtended(this.ActualUncheckedBackgroundColor),
			ActualTickColor = AppearanceHelper.FromBrushExtended(this.ActualTickColor),
			ActualUncheckedBorderColor = AppearanceHelper.FromBrushExtended(this.ActualUncheckedBorderColor),
			ActualCheckedBorderColor = AppearanceHelper.FromBrushExtended(this.ActualCheckedBorderColor),
			BorderWidth = this.BorderWidth,
			ActualBorderWidth = this.ActualBorderWidth,
			CornerRadius = this.CornerRadius,
			TickStrokeWidth = this.TickStrokeWidth,
			ActualTickStrokeWidth = this.ActualTickStrokeWidth,
			ActualCornerRadius = this.ActualCornerRadius,
			ActualCheckedBackgroundColor = AppearanceHelper.FromBrushExtended(this.ActualCheckedBackgroundColor),
			Value = this.Value,
			IsFocused = this.IsFocused,
			DisableRipple = this.DisableRipple,
			IsChecked = this.IsChecked,
			IsIndeterminate = this.IsIndeterminate,
			IsDisabled = this.IsDisabled,
			
			};
		}
		public void ProvideContainer(object container)
		{
			
			// The view does all the work with the container; the model keeps no reference to it.
			this.View.OnContainerProvided(container);
			
		}
		/// <summary>
		/// Each theme table supplies every key that UpdateDefaults and the Default* initializers
		/// look up. A BorderWidth of NaN here leaves the view's border thickness as it is (see
		/// UpdateBox).
		/// </summary>
		internal static Theme DenaliLightTheme =
			ThemeResolver.GenerateTheme(new Dictionary<string, object> {
				{ "CheckPath", "M4.1,12.7 9,17.6 20.3,6.3" },
				{ "UncheckedBorderColor", BrushUtil.FromArgb(255, 153, 153, 153) },
				{ "CheckedBorderColor", BrushUtil.FromArgb(138, 33, 150, 243) },
				{ "UncheckedBackgroundColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "CheckedBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
				{ "TickColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "TickStrokeWidth", 3d },
				{ "BorderWidth", double.NaN },
				{ "CornerRadius", 2d },
			});
		internal static Theme MaterialLightTheme =
			ThemeResolver.GenerateTheme(new Dictionary<string, object> {
				{ "CheckPath", "M4.1,12.7 9,17.6 20.3,6.3" },
				{ "UncheckedBorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
				{ "CheckedBorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
				{ "UncheckedBackgroundColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "CheckedBackgroundColor", BrushUtil.FromArgb(255, 228, 28, 119) },
				{ "TickColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "TickStrokeWidth", 3d },
				{ "BorderWidth", double.NaN },
				{ "CornerRadius", 2d },
			});
		internal static Theme SlingshotLightTheme =
			ThemeResolver.GenerateTheme(new Dictionary<string, object> {
				{ "CheckPath", "M5.1,12.7 9,17.6 19,9" },
				{ "UncheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255) },
				{ "CheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255) },
				{ "UncheckedBackgroundColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "CheckedBackgroundColor", BrushUtil.FromArgb(255, 105, 136, 255) },
				{ "TickColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "TickStrokeWidth", 3d },
				{ "BorderWidth", 1d },
				{ "CornerRadius", 2d },
			});
		internal static Theme SlingshotDarkTheme =
			ThemeResolver.GenerateTheme(new Dictionary<string, object> {
				{ "CheckPath", "M5.1,12.7 9,17.6 19,9" },
				{ "UncheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255) },
				{ "CheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255) },
				{ "UncheckedBackgroundColor", BrushUtil.FromArgb(255, 55, 63, 86) },
				{ "CheckedBackgroundColor", BrushUtil.FromArgb(255, 105, 136, 255) },
				{ "TickColor", BrushUtil.FromArgb(255, 255, 255, 255) },
				{ "TickStrokeWidth", 3d },
				{ "BorderWidth", 1d },
				{ "CornerRadius", 2d },
			});
		/// <summary>
		/// Maps each base theme to a table. Two enum members marked obsolete reuse existing tables,
		/// with the obsolete-member warnings suppressed around them. The last argument names the
		/// same theme as _initialTheme.
		/// </summary>
		internal static ThemeResolver Resolver = new ThemeResolver(new Dictionary<Infragistics.Controls.Theming.Implementation.BaseControlTheme, Theme> {
			{ Infragistics.Controls.Theming.Implementation.BaseControlTheme.Material, MaterialLightTheme },
			{ Infragistics.Controls.Theming.Implementation.BaseControlTheme.Denali, DenaliLightTheme },
			{ Infragistics.Controls.Theming.Implementation.BaseControlTheme.Slingshot, SlingshotLightTheme },
			{ Infragistics.Controls.Theming.Implementation.BaseControlTheme.SlingshotDark, SlingshotDarkTheme },
#pragma warning disable CS0618, 612
			{ Infragistics.Controls.Theming.Implementation.BaseControlTheme.Office2013, SlingshotLightTheme },
			{ Infragistics.Controls.Theming.Implementation.BaseControlTheme.Office2013Dark, SlingshotDarkTheme },
#pragma warning restore CS0618, 612

		}, Infragistics.Controls.Theming.Implementation.BaseControlTheme.Material);
		/// <summary>
		/// Static fields initialize in textual order before any instance exists, so the instance
		/// field initializers above can use this field and Resolver.
		/// </summary>
		internal static Infragistics.Controls.Theming.Implementation.BaseControlTheme _initialTheme = Infragistics.Controls.Theming.Implementation.BaseControlTheme.Material;
	}
}
