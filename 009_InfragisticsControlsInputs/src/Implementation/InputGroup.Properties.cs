using Infragistics.Controls.Inputs;
using Infragistics.Controls.Inputs.Primitives;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Theming;
using Infragistics.Controls.Theming.Implementation;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Media;
using System.Windows.Threading;

namespace Infragistics.Controls.Inputs.Implementation
{
	internal partial class InputGroup
	{
		
		#region Private Members

		/// <summary>
		/// Reads every theme setting for all four display types in one pass, so the Default values
		/// for each type are ready whichever type is active. Each lookup is keyed by the display
		/// type and a setting name. The names are strings that must match the theme's keys exactly,
		/// and a misspelling is not caught at compile time. The focus label color key comes from
		/// the ThemeFocusLabelColor constant instead of a literal.
		/// </summary>
		private void UpdateDefaults(BaseControlTheme theme)
		{
			// The Line group reads the same twenty settings, in the same order, as the Box, Border
			// and Search groups below; add any new setting to all four groups.
			DefaultLineTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "BorderWidth");
			DefaultLineTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "FocusBorderWidth");
			DefaultLineTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Line, "CornerRadius");
			DefaultLineTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Line, "ContentPadding");
			DefaultLineTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "BorderColor");
			DefaultLineTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "FocusBorderColor");
			DefaultLineTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, ThemeFocusLabelColor);
			DefaultLineTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "UnderlineWidth");
			DefaultLineTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "UnderlineRippleWidth");
			DefaultLineTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "HoverUnderlineWidth");
			DefaultLineTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "UnderlineColor");
			DefaultLineTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "UnderlineRippleColor");
			DefaultLineTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "HoverUnderlineColor");
			DefaultLineTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "FocusUnderlineColor");
			DefaultLineTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "UnderlineOpacity");
			DefaultLineTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "HoverUnderlineOpacity");
			DefaultLineTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "FocusUnderlineOpacity");
			DefaultLineTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity");
			DefaultLineTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Line, "UnderlineRippleOpacity");
			DefaultLineTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Line, "BackgroundColor");

			DefaultBoxTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "BorderWidth");
			DefaultBoxTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "FocusBorderWidth");
			DefaultBoxTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Box, "CornerRadius");
			DefaultBoxTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Box, "ContentPadding");
			DefaultBoxTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "BorderColor");
			DefaultBoxTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "FocusBorderColor");
			DefaultBoxTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, ThemeFocusLabelColor);
			DefaultBoxTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "UnderlineWidth");
			DefaultBoxTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "UnderlineRippleWidth");
			DefaultBoxTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "HoverUnderlineWidth");
			DefaultBoxTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "UnderlineColor");
			DefaultBoxTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "UnderlineRippleColor");
			DefaultBoxTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "HoverUnderlineColor");
			DefaultBoxTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "FocusUnderlineColor");
			DefaultBoxTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "UnderlineOpacity");
			DefaultBoxTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "HoverUnderlineOpacity");
			DefaultBoxTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "FocusUnderlineOpacity");
			DefaultBoxTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "FocusUnderlineRippleOpacity");
			DefaultBoxTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Box, "UnderlineRippleOpacity");
			DefaultBoxTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Box, "BackgroundColor");

			DefaultBorderTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "BorderWidth");
			DefaultBorderTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "FocusBorderWidth");
			DefaultBorderTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Border, "CornerRadius");
			DefaultBorderTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Border, "ContentPadding");
			DefaultBorderTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "BorderColor");
			DefaultBorderTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "FocusBorderColor");
			DefaultBorderTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, ThemeFocusLabelColor);
			DefaultBorderTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "UnderlineWidth");
			DefaultBorderTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "UnderlineRippleWidth");
			DefaultBorderTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "HoverUnderlineWidth");
			DefaultBorderTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "UnderlineColor");
			DefaultBorderTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "UnderlineRippleColor");
			DefaultBorderTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "HoverUnderlineColor");
			DefaultBorderTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "FocusUnderlineColor");
			DefaultBorderTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "UnderlineOpacity");
			DefaultBorderTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "HoverUnderlineOpacity");
			DefaultBorderTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "FocusUnderlineOpacity");
			DefaultBorderTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "FocusUnderlineRippleOpacity");
			DefaultBorderTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Border, "UnderlineRippleOpacity");
			DefaultBorderTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Border, "BackgroundColor");

			DefaultSearchTypeBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "BorderWidth");
			DefaultSearchTypeFocusBorderWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "FocusBorderWidth");
			DefaultSearchTypeCornerRadius = Resolver.GetCornerRadius(theme, InputGroupDisplayType.Search, "CornerRadius");
			DefaultSearchTypeContentPadding = Resolver.GetThickness(theme, InputGroupDisplayType.Search, "ContentPadding");
			DefaultSearchTypeBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "BorderColor");
			DefaultSearchTypeFocusBorderColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "FocusBorderColor");
			DefaultSearchTypeFocusLabelColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, ThemeFocusLabelColor);
			DefaultSearchTypeUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "UnderlineWidth");
			DefaultSearchTypeUnderlineRippleWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "UnderlineRippleWidth");
			DefaultSearchTypeHoverUnderlineWidth = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "HoverUnderlineWidth");
			DefaultSearchTypeUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "UnderlineColor");
			DefaultSearchTypeUnderlineRippleColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "UnderlineRippleColor");
			DefaultSearchTypeHoverUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "HoverUnderlineColor");
			DefaultSearchTypeFocusUnderlineColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "FocusUnderlineColor");
			DefaultSearchTypeUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "UnderlineOpacity");
			DefaultSearchTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "HoverUnderlineOpacity");
			DefaultSearchTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "FocusUnderlineOpacity");
			DefaultSearchTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "FocusUnderlineRippleOpacity");
			DefaultSearchTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(theme, InputGroupDisplayType.Search, "UnderlineRippleOpacity");
			DefaultSearchTypeBackgroundColor = Resolver.GetBrushValue(theme, InputGroupDisplayType.Search, "BackgroundColor");
		}

		internal void OnActualIsExpandedChanged() 
		{
			// The animations are ensured here as well; the label and input updates below may
			// animate.
			EnsureAnimations();
			if (ActualIsExpanded)
			{
				// Labels shift when expanded and shift back when collapsed. The change animates
				// unless expand/collapse animations are suspended, in which case the new state
				// applies at once.
				this.ForLabels(l => { l.SetIsShifted(true, !this.expandCollapseAnimationsSuspended); });
				// Inputs get ShouldInputBeShown in both branches, so their visibility follows that
				// property rather than the expanded flag passed to the labels.
				this.ForInputs(l => { l.SetIsShown(this.ShouldInputBeShown, !this.expandCollapseAnimationsSuspended); });
			}
			else 
			{
				this.ForLabels(l => { l.SetIsShifted(false, !this.expandCollapseAnimationsSuspended); });
				this.ForInputs(l => { l.SetIsShown(this.ShouldInputBeShown, !this.expandCollapseAnimationsSuspended); });
			}
		}

		internal void OnIsFocusedChanged()
		{
			// The animations are built before PlayInDirection, which uses them without null checks
			// and whose continuations may have set them to null.
			EnsureAnimations();
			if (IsFocused)
			{
				// Focus plays the animations forward (1) and blur plays them back (-1). The label
				// highlight is set before the animation starts.
				double direction = 1;
				this.ForLabels(l => { l.IsHighlighted = true; });
				PlayInDirection(direction);

			}
			else
			{
				double direction = -1;
				this.ForLabels(l => { l.IsHighlighted = false; });
				PlayInDirection(direction);
			}
		}

		internal void OnGotFocus()
		{
			// A user-set IsExpanded always wins; otherwise gaining focus always expands. Once
			// IsFocused is true, this gives the same result as VerifyExpanded.
			ActualIsExpanded = _hasUserIsExpanded ? IsExpanded : true;			
			IsFocused = true;
			// GotFocus is raised last, so handlers already see the group as expanded and focused.
			if ( GotFocus != null)
			{
				GotFocus(this, EventArgs.Empty);
			}
		}


		/// <summary>
		/// Recomputes ActualIsExpanded from three sources, in order of priority: a user-set
		/// IsExpanded, then focus, then whether the input holds a value. For example, when the
		/// group is not focused, IsExpanded was never set and the input is empty, the result is
		/// collapsed. After text is typed, the same call gives expanded.
		/// </summary>
		internal void VerifyExpanded()
		{
			if (_hasUserIsExpanded)
			{
				ActualIsExpanded = IsExpanded;
			}
			else if (IsFocused)
			{
				ActualIsExpanded = true;
			}
			else
			{
				ActualIsExpanded = InputHasValue;
			}
		}

		/// <summary>
		/// Drives the underline, border and ripple animations together, toward the focused state
		/// when direction &gt; 0 and the unfocused state when direction &lt; 0. All three fields
		/// must be non-null on entry, and both callers run EnsureAnimations first.
		/// FromCurrentSynchronizationContext throws if the calling thread has no synchronization
		/// context, so this must run on the UI thread.
		/// </summary>
		private void PlayInDirection(double direction)
		{
			// The sign of PlaybackRate tells which way the last run went: a positive direction is
			// the focus run and a negative one the blur run. When the animation is headed the
			// other way, Reverse turns it back from where it stands, so a blur that arrives
			// mid-focus does not jump. Otherwise Play starts it. Because && binds tighter than ||,
			// each pair is tested as a unit, and a rate of exactly zero falls through to Play.
			// Only the underline's rate is tested; the border and ripple are assumed to run in
			// step with it.
			if (direction > 0 && this._underlineAnimation.PlaybackRate < 0 || direction < 0 && this._underlineAnimation.PlaybackRate > 0)
			{
				this._underlineAnimation.Reverse();
				// The continuation is marshalled back to the UI thread because CommitStyles writes
				// to the animated element. Every call attaches one more continuation, so quick
				// focus toggles can leave several pending, and each of them commits again.
				this._underlineAnimation.Finished.ContinueWith(t =>
				{
					// An earlier continuation may already have cleared this field after a dirty
					// run, hence the null test.
					if (this._underlineAnimation != null)
						this._underlineAnimation.CommitStyles();

					// A dirty animation is dropped only after its run has finished, never partway
					// through one. The flag is reset together with the field, so a stale flag
					// cannot drop a later animation.
					if (this._underlineAnimationDirty)
					{
						this._underlineAnimation = null;
						this._underlineAnimationDirty = false;
					}
				}, TaskScheduler.FromCurrentSynchronizationContext());

				this._borderAnimation.Reverse();
				this._borderAnimation.Finished.ContinueWith(t =>
				{
					if (this._borderAnimation != null)
						this._borderAnimation.CommitStyles();

					if (this._borderAnimationDirty)
					{
						this._borderAnimation = null;
						this._borderAnimationDirty = false;
					}
				}, TaskScheduler.FromCurrentSynchronizationContext());

				this._rippleAnimation.Reverse();
				this._rippleAnimation.Finished.ContinueWith(t =>
				{
					if (this._rippleAnimation != null)
						this._rippleAnimation.CommitStyles();

					if (this._rippleAnimationDirty)
					{
						this._rippleAnimation = null;
						this._rippleAnimationDirty = false;
					}
				}, TaskScheduler.FromCurrentSynchronizationContext());
			}
			else
			{
				// This branch repeats the commit and dirty handling of the reversed branch above;
				// keep the two in step when changing either.
				this._underlineAnimation.Play();
				this._underlineAnimation.Finished.ContinueWith(t =>
				{
					if (this._underlineAnimation != null)
						this._underlineAnimation.CommitStyles();

					if (this._underlineAnimationDirty)
					{
						this._underlineAnimation = null;
						this._underlineAnimationDirty = false;
					}
				}, TaskScheduler.FromCurrentSynchronizationContext());

				this._borderAnimation.Play();
				this._borderAnimation.Finished.ContinueWith(t =>
				{
					if (this._borderAnimation != null)
						this._borderAnimation.CommitStyles();

					if (this._borderAnimationDirty)
					{
						this._borderAnimation = null;
						this._borderAnimationDirty = false;
					}
				}, TaskScheduler.FromCurrentSynchronizationContext());

				this._rippleAnimation.Play();
				this._rippleAnimation.Finished.ContinueWith(t =>
				{
					if (this._rippleAnimation != null)
						this._rippleAnimation.CommitStyles();

					if (this._rippleAnimationDirty)
					{
						this._rippleAnimation = null;
						this._rippleAnimationDirty = false;
					}
				}, TaskScheduler.FromCurrentSynchronizationContext());
			}
		}

		#endregion Private Members

		#region Public Properties

		/// <summary>
		/// Gets the actual color of the border.
		/// </summary>
		public Brush ActualBorderColor
		{
			get
			{
				return _actualBorderColor;
			}
			// The setter is private, so only this class can change the resolved border color.
			private set
			{
				Brush oldValue = _actualBorderColor;
				_actualBorderColor = value;

				// Brush has no value equality, so this compares references. A new brush of the
				// same color still raises a change, while a brush mutated in place raises none.
				// The field is written before the test, so it holds the new value even when no
				// event fires, and handlers that read the property see the new value.
				if (oldValue != _actualBorderColor)
				{
					OnPropertyChanged(ActualBorderColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the actual color of the border when the InputGroup is focused.
		/// </summary>
		public Brush ActualFocusBorderColor
		{
			get
			{
				return _actualFocusBorderColor;
			}
			private set
			{
				Brush oldValue = _actualFocusBorderColor;
				_actualFocusBorderColor = value;

				if (oldValue != _actualFocusBorderColor)
				{
					OnPropertyChanged(ActualFocusBorderColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the actual width of the border.
		/// </summary>
		public double ActualBorderWidth
		{
			get
			{
				return _actualBorderWidth;
			}
			private set
			{
				double oldValue = _actualBorderWidth;
				_actualBorderWidth = value;

				// For doubles, NaN != NaN is true, so assigning NaN raises a change every time,
				// even when NaN is already stored.
				if (oldValue != _actualBorderWidth)
				{
					OnPropertyChanged(ActualBorderWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the actual width of the border when the InputGroup is focused.
		/// </summary>
		public double ActualFocusBorderWidth
		{
			get
			{
				return _actualFocusBorderWidth;
			}
			private set
			{
				double oldValue = _actualFocusBorderWidth;
				_actualFocusBorderWidth = value;

				if (oldValue != _actualFocusBorderWidth)
				{
					OnPropertyChanged(ActualFocusBorderWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the actual corner radius of the border.
		/// </summary>
		public CornerRadius ActualCornerRadius
		{
			get
			{
				return _actualCornerRadius;
			}
			internal set
			{
				CornerRadius oldValue = _actualCornerRadius;
				_actualCornerRadius = value;

				// CornerRadius compares all four radii by value, so assigning an equal radius
				// raises no change.
				if (oldValue != _actualCornerRadius)
				{
					OnPropertyChanged(ActualCornerRadiusPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the actual padding of the content inside the InputGroup.
		/// </summary>
		public Thickness ActualContentPadding
		{
			get
			{
				return _actualContentPadding;
			}
			internal set
			{
				Thickness oldValue = _actualContentPadding;
				_actualContentPadding = value;

				// Thickness compares its four sides by value, so assigning equal padding raises no
				// change.
				if (oldValue != _actualContentPadding)
				{
					OnPropertyChanged(ActualContentPaddingPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the width of the underline inside the InputGroup. (The line which appears at the bottom of the InputGroup.)
		/// </summary>
		public double ActualUnderlineWidth
		{
			get
			{
				return _actualUnderlineWidth;
			}
			internal set
			{
				double oldValue = _actualUnderlineWidth;
				_actualUnderlineWidth = value;

				if (oldValue != _actualUnderlineWidth)
				{
					OnPropertyChanged(ActualUnderlineWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the width of the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is focused.
		/// </summary>
		public double ActualUnderlineRippleWidth
		{
			get
			{
				return _actualUnderlineRippleWidth;
			}
			internal set
			{
				double oldValue = _actualUnderlineRippleWidth;
				_actualUnderlineRippleWidth = value;

				if (oldValue != _actualUnderlineRippleWidth)
				{
					OnPropertyChanged(ActualUnderlineRippleWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the width of the hover underline (the underline which appears on the current mouse/touch location).
		/// </summary>
		public double ActualHoverUnderlineWidth
		{
			get
			{
				return _actualHoverUnderlineWidth;
			}
			internal set
			{
				double oldValue = _actualHoverUnderlineWidth;
				_actualHoverUnderlineWidth = value;

				if (oldValue != _actualHoverUnderlineWidth)
				{
					OnPropertyChanged(ActualHoverUnderlineWidthPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the color of the underline inside the InputGroup.
		/// </summary>
		public Brush ActualUnderlineColor
		{
			get
			{
				return _actualUnderlineColor;
			}
			internal set
			{
				Brush oldValue = _actualUnderlineColor;
				_actualUnderlineColor = value;

				if (oldValue != _actualUnderlineColor)
				{
					OnPropertyChanged(ActualUnderlineColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the color of the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is focused.
		/// </summary>
		public Brush ActualUnderlineRippleColor
		{
			get
			{
				return _actualUnderlineRippleColor;
			}
			internal set
			{
				Brush oldValue = _actualUnderlineRippleColor;
				_actualUnderlineRippleColor = value;

				if (oldValue != _actualUnderlineRippleColor)
				{
					OnPropertyChanged(ActualUnderlineRippleColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the color of the hover underline (the underline which appears on the current mouse/touch location).
		/// </summary>
		public Brush ActualHoverUnderlineColor
		{
			get
			{
				return _actualHoverUnderlineColor;
			}
			internal set
			{
				Brush oldValue = _actualHoverUnderlineColor;
				_actualHoverUnderlineColor = value;

				if (oldValue != _actualHoverUnderlineColor)
				{
					OnPropertyChanged(ActualHoverUnderlineColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the focus color of the underline inside the InputGroup.
		/// </summary>
		public Brush ActualFocusUnderlineColor
		{
			get
			{
				return _actualFocusUnderlineColor;
			}
			internal set
			{
				Brush oldValue = _actualFocusUnderlineColor;
				_actualFocusUnderlineColor = value;

				if (oldValue != _actualFocusUnderlineColor)
				{
					OnPropertyChanged(ActualFocusUnderlineColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the underline inside the InputGroup.
		/// </summary>
		public double ActualUnderlineOpacity
		{
			get
			{
				return _actualUnderlineOpacity;
			}
			set
			{
				double oldValue = _actualUnderlineOpacity;
				_actualUnderlineOpacity = value;

				if (oldValue != _actualUnderlineOpacity)
				{
					OnPropertyChanged(ActualUnderlineOpacityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the hover underline (the underline which appears on the current mouse/touch location).
		/// </summary>
		public double ActualHoverUnderlineOpacity
		{
			get
			{
				return _actualHoverUnderlineOpacity;
			}
			internal set
			{
				double oldValue = _actualHoverUnderlineOpacity;
				_actualHoverUnderlineOpacity = value;

				if (oldValue != _actualHoverUnderlineOpacity)
				{
					OnPropertyChanged(ActualHoverUnderlineOpacityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the focus underline inside the InputGroup.
		/// </summary>
		public double ActualFocusUnderlineOpacity
		{
			get
			{
				return _actualFocusUnderlineOpacity;
			}
			internal set
			{
				double oldValue = _actualFocusUnderlineOpacity;
				_actualFocusUnderlineOpacity = value;

				if (oldValue != _actualFocusUnderlineOpacity)
				{
					OnPropertyChanged(ActualFocusUnderlineOpacityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is focused.
		/// </summary>
		public double ActualFocusUnderlineRippleOpacity
		{
			get
			{
				return _actualFocusUnderlineRippleOpacity;
			}
			internal set
			{
				double oldValue = _actualFocusUnderlineRippleOpacity;
				_actualFocusUnderlineRippleOpacity = value;

				if (oldValue != _actualFocusUnderlineRippleOpacity)
				{
					OnPropertyChanged(ActualFocusUnderlineRippleOpacityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is not focused.
		/// </summary>
		public double ActualUnderlineRippleOpacity
		{
			get
			{
				return _actualUnderlineRippleOpacity;
			}
			internal set
			{
				double oldValue = _actualUnderlineRippleOpacity;
				_actualUnderlineRippleOpacity = value;

				if (oldValue != _actualUnderlineRippleOpacity)
				{
					OnPropertyChanged(ActualUnderlineRippleOpacityPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets the color of the background underneath the Label and Input.
		/// </summary>
		public Brush ActualBackgroundColor
		{
			get
			{
				return _actualBackgroundColor;
			}
			internal set
			{
				Brush oldValue = _actualBackgroundColor;
				_actualBackgroundColor = value;

				if (oldValue != _actualBackgroundColor)
				{
					OnPropertyChanged(ActualBackgroundColorPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the width of the border.
		/// </summary>
		public double BorderWidth
		{
			get
			{
				return _borderWidth;
			}
			// Stores only the user's value. ActualBorderWidth is a separate field with its own
			// change notification, so setting this does not change it.
			set
			{
				double oldValue = _borderWidth;
				_borderWidth = value;

				if (oldValue != _borderWidth)
				{
					OnPropertyChanged("BorderWidth", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the width of the border when the InputGroup is focused.
		/// </summary>
		public double FocusBorderWidth
		{
			get
			{
				return _focusBorderWidth;
			}
			set
			{
				double oldValue = _focusBorderWidth;
				_focusBorderWidth = value;

				if (oldValue != _focusBorderWidth)
				{
					OnPropertyChanged("FocusBorderWidth", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the color of the border.
		/// </summary>
		public Brush BorderColor
		{
			get
			{
				return _borderColor;
			}
			set
			{
				Brush oldValue = _borderColor;
				_borderColor = value;

				if (oldValue != _borderColor)
				{
					OnPropertyChanged("BorderColor", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the corner radius of the border.
		/// </summary>
		public CornerRadius CornerRadius
		{
			get
			{
				return _cornerRadius;
			}
			set
			{
				CornerRadius oldValue = _cornerRadius;
				_cornerRadius = value;

				if (oldValue != _cornerRadius)
				{
					OnPropertyChanged("CornerRadius", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the padding of the content inside the InputGroup.
		/// </summary>
		public Thickness ContentPadding
		{
			get
			{
				return _contentPadding;
			}
			set
			{
				Thickness oldValue = _contentPadding;
				_contentPadding = value;

				if (oldValue != _contentPadding)
				{
					OnPropertyChanged("ContentPadding", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the width of the underline inside the InputGroup. (The line which appears at the bottom of the InputGroup.)
		/// </summary>
		public double UnderlineWidth
		{
			get
			{
				return _underlineWidth;
			}
			set
			{
				double oldValue = _underlineWidth;
				_underlineWidth = value;

				if (oldValue != _underlineWidth)
				{
					OnPropertyChanged("UnderlineWidth", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the width of the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is focused.
		/// </summary>
		public double UnderlineRippleWidth
		{
			get
			{
				return _underlineRippleWidth;
			}
			set
			{
				double oldValue = _underlineRippleWidth;
				_underlineRippleWidth = value;

				if (oldValue != _underlineRippleWidth)
				{
					OnPropertyChanged("UnderlineRippleWidth", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the width of the hover underline (the underline which appears on the current mouse/touch location).
		/// </summary>
		public double HoverUnderlineWidth
		{
			get
			{
				return _hoverUnderlineWidth;
			}
			set
			{
				double oldValue = _hoverUnderlineWidth;
				_hoverUnderlineWidth = value;

				if (oldValue != _hoverUnderlineWidth)
				{
					OnPropertyChanged("HoverUnderlineWidth", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the color of the underline inside the InputGroup.
		/// </summary>
		public Brush UnderlineColor
		{
			get
			{
				return _underlineColor;
			}
			set
			{
				Brush oldValue = _underlineColor;
				_underlineColor = value;

				if (oldValue != _underlineColor)
				{
					OnPropertyChanged("UnderlineColor", oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets or sets the color of the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is focused.
		/// </summary>
		public Brush UnderlineRippleColor
		{
			get
			{
				return _underlineRippleColor;
			}
			set
			{
				Brush oldValue = _underlineRippleColor;
				_underlineRippleColor = value;

				if (oldValue != _underlineRippleColor)
				{
					OnPropertyChanged("UnderlineRippleColor", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the color of the hover underline (the underline which appears on the current mouse/touch location).
		/// </summary>
		public Brush HoverUnderlineColor
		{
			get
			{
				return _hoverUnderlineColor;
			}
			set
			{
				Brush oldValue = _hoverUnderlineColor;
				_hoverUnderlineColor = value;

				if (oldValue != _hoverUnderlineColor)
				{
					OnPropertyChanged("HoverUnderlineColor", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the focus color of the underline inside the InputGroup.
		/// </summary>
		public Brush FocusUnderlineColor
		{
			get
			{
				return _focusUnderlineColor;
			}
			set
			{
				Brush oldValue = _focusUnderlineColor;
				_focusUnderlineColor = value;

				if (oldValue != _focusUnderlineColor)
				{
					OnPropertyChanged("FocusUnderlineColor", oldValue, value);
				}
			}
		}
		/// <summary>
		/// Gets or sets the amount of opacity used on the underline inside the InputGroup.
		/// </summary>
		public double UnderlineOpacity
		{
			get
			{
				return _underlineOpacity;
			}
			set
			{
				double oldValue = _underlineOpacity;
				_underlineOpacity = value;

				if (oldValue != _underlineOpacity)
				{
					OnPropertyChanged("UnderlineOpacity", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the hover underline (the underline which appears on the current mouse/touch location).
		/// </summary>
		public double HoverUnderlineOpacity
		{
			get
			{
				return _hoverUnderlineOpacity;
			}
			set
			{
				double oldValue = _hoverUnderlineOpacity;
				_hoverUnderlineOpacity = value;

				if (oldValue != _hoverUnderlineOpacity)
				{
					OnPropertyChanged("HoverUnderlineOpacity", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the focus underline inside the InputGroup.
		/// </summary>
		public double FocusUnderlineOpacity
		{
			get
			{
				return _focusUnderlineOpacity;
			}
			set
			{
				double oldValue = _focusUnderlineOpacity;
				_focusUnderlineOpacity = value;

				if (oldValue != _focusUnderlineOpacity)
				{
					OnPropertyChanged("FocusUnderlineOpacity", oldValue, value);
				}
			}
		}

		/// <summary>
		/// Gets or sets the amount of opacity used on the ripple underline (the underline which appears on the current mouse/touch location) when the InputGroup is focused.
		/// </summary>
		public double FocusUnderlineRippleOpacity
		{
			get
			{
				return _focusUnderlineRippleOpacity;
			}
			set
			{
				double oldValue = _focusUnderlineRippleOpacity;
				_focusUnderlineRippleOpacity = value;

				if (oldValue != _focusUnderlineRippleOpacity)
				{
					OnPropertyChanged("FocusUnderlineRippleOpacity", oldValue, value);
				}
			}
		}

		#endregion Public Properties

	}
	
}
