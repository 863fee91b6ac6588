/*
 * Resolves the input group's visual settings into Actual values and applies them to the native
 * view elements, with keyframe animations handling the change into focus. UpdateInputGroupTheme
 * first refreshes the child labels, inputs, prefixes and suffixes. For the current DisplayType, it
 * picks each Actual value from an explicit property, then a per-type property, then a per-type
 * default. UpdateInputGroup pushes those Actual values to the main box, border box, underline and
 * ripple elements, but leaves alone any part whose animation is running. EnsureAnimations builds
 * each animation only once and captures the Actual values present at that moment. OnLostFocus
 * recomputes expansion, clears focus and raises LostFocus.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs.Implementation
{
	internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
	{
		/// <summary>
		/// Every Actual value is resolved in three levels. The explicit group property wins;
		/// otherwise the property for the current display type is used; otherwise the default for
		/// that type. Null means "unset" for colours, and NaN means "unset" for doubles. For
		/// example, with DisplayType Box, BorderWidth NaN and BoxTypeBorderWidth 2,
		/// ActualBorderWidth becomes 2. Setting BorderWidth to 1 makes it 1 whatever the Box values
		/// are. If all three sources are unset, the Actual value becomes null or NaN. A DisplayType
		/// outside the four handled cases leaves every Actual value as it was.
		/// </summary>
		private void UpdateInputGroupTheme()
		{
			this.UpdateLabels();
			this.UpdateInputs();
			this.UpdatePrefixes();
			this.UpdateSuffixes();

			// The four cases assign the same set of Actual properties and differ only in which
			// per-type and default properties they fall back to. A change to one case normally has
			// to be repeated in the other three.
			switch(this.DisplayType)
			{
				// Line display: values fall back to the LineType properties, then the
				// DefaultLineType properties.
				case InputGroupDisplayType.Line:
					{
						this.ActualBorderColor = this.BorderColor != null
							? this.BorderColor
							: (this.LineTypeBorderColor != null ? this.LineTypeBorderColor : this.DefaultLineTypeBorderColor);
						this.ActualBackgroundColor = this.BackgroundColor != null
							? this.BackgroundColor
							: (this.LineTypeBackgroundColor != null ? this.LineTypeBackgroundColor : this.DefaultLineTypeBackgroundColor);
						// Widths and opacities are doubles and cannot be null, so NaN marks them
						// unset. The test is double.IsNaN, because NaN never compares equal to
						// itself.
						this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
							? this.BorderWidth
							: (!double.IsNaN(this.LineTypeBorderWidth) ? this.LineTypeBorderWidth : this.DefaultLineTypeBorderWidth);
						this.ActualFocusBorderColor = this.FocusBorderColor != null
							? this.FocusBorderColor
							: (this.LineTypeFocusBorderColor != null ? this.LineTypeFocusBorderColor : this.DefaultLineTypeFocusBorderColor);
						this.ActualFocusBorderWidth = !double.IsNaN(this.FocusBorderWidth)
							? this.FocusBorderWidth
							: (!double.IsNaN(this.LineTypeFocusBorderWidth) ? this.LineTypeFocusBorderWidth : this.DefaultLineTypeFocusBorderWidth);
						// Corner radius and padding are combined instead of picked whole. The
						// explicit value is combined with the result of combining the per-type
						// value with its default, which uses the same three sources in the same
						// order as the scalar properties. How the individual corners or sides are
						// merged is decided by CombineRadius and CombineThickness.
						this.ActualCornerRadius = CombineRadius(this.CornerRadius, CombineRadius(this.LineTypeCornerRadius, this.DefaultLineTypeCornerRadius));
						this.ActualContentPadding = CombineThickness(this.ContentPadding, CombineThickness(this.LineTypeContentPadding, this.DefaultLineTypeContentPadding));

						// The underline, hover, focus and ripple values are resolved in every
						// display type, not only Line. UpdateInputGroup reads them the same way
						// whatever the type.
						this.ActualUnderlineOpacity = !double.IsNaN(this.UnderlineOpacity)
							? this.UnderlineOpacity
							: (!double.IsNaN(this.LineTypeUnderlineOpacity) ? this.LineTypeUnderlineOpacity : this.DefaultLineTypeUnderlineOpacity);
						this.ActualUnderlineRippleOpacity = !double.IsNaN(this.UnderlineRippleOpacity)
							? this.UnderlineRippleOpacity
							: (!double.IsNaN(this.LineTypeUnderlineRippleOpacity) ? this.LineTypeUnderlineRippleOpacity : this.DefaultLineTypeUnderlineRippleOpacity);
						this.ActualUnderlineRippleWidth = !double.IsNaN(this.UnderlineRippleWidth)
							? this.UnderlineRippleWidth
							: (!double.IsNaN(this.LineTypeUnderlineRippleWidth) ? this.LineTypeUnderlineRippleWidth : this.DefaultLineTypeUnderlineRippleWidth);
						this.ActualUnderlineRippleColor = this.UnderlineRippleColor != null
							? this.UnderlineRippleColor
							: (this.LineTypeUnderlineRippleColor != null ? this.LineTypeUnderlineRippleColor : this.DefaultLineTypeUnderlineRippleColor);
						this.ActualUnderlineColor = this.UnderlineColor != null
							? this.UnderlineColor
							: (this.LineTypeUnderlineColor != null ? this.LineTypeUnderlineColor : this.DefaultLineTypeUnderlineColor);
						this.ActualHoverUnderlineColor = this.HoverUnderlineColor != null
							? this.HoverUnderlineColor
							: (this.LineTypeHoverUnderlineColor != null ? this.LineTypeHoverUnderlineColor : this.DefaultLineTypeHoverUnderlineColor);
						this.ActualUnderlineWidth = !double.IsNaN(this.UnderlineWidth)
							? this.UnderlineWidth
							: (!double.IsNaN(this.LineTypeUnderlineWidth) ? this.LineTypeUnderlineWidth : this.DefaultLineTypeUnderlineWidth);
						this.ActualHoverUnderlineWidth = !double.IsNaN(this.HoverUnderlineWidth)
							? this.HoverUnderlineWidth
							: (!double.IsNaN(this.LineTypeHoverUnderlineWidth) ? this.LineTypeHoverUnderlineWidth : this.DefaultLineTypeHoverUnderlineWidth);
						this.ActualHoverUnderlineOpacity = !double.IsNaN(this.HoverUnderlineOpacity)
							? this.HoverUnderlineOpacity
							: (!double.IsNaN(this.LineTypeHoverUnderlineOpacity) ? this.LineTypeHoverUnderlineOpacity : this.DefaultLineTypeHoverUnderlineOpacity);
						this.ActualFocusUnderlineColor = this.FocusUnderlineColor != null
							? this.FocusUnderlineColor
							: (this.LineTypeFocusUnderlineColor != null ? this.LineTypeFocusUnderlineColor : this.DefaultLineTypeFocusUnderlineColor);
						this.ActualFocusUnderlineOpacity = !double.IsNaN(this.FocusUnderlineOpacity)
							? this.FocusUnderlineOpacity
							: (!double.IsNaN(this.LineTypeFocusUnderlineOpacity) ? this.LineTypeFocusUnderlineOpacity : this.DefaultLineTypeFocusUnderlineOpacity);
						this.ActualFocusUnderlineRippleOpacity = !double.IsNaN(this.FocusUnderlineRippleOpacity)
							? this.FocusUnderlineRippleOpacity
							: (!double.IsNaN(this.LineTypeFocusUnderlineRippleOpacity) ? this.LineTypeFocusUnderlineRippleOpacity : this.DefaultLineTypeFocusUnderlineRippleOpacity);
						break;
					}

				// Box display: values fall back to the BoxType properties, then the DefaultBoxType
				// properties.
				case InputGroupDisplayType.Box:
					{
						this.ActualBorderColor = this.BorderColor != null
							? this.BorderColor
							: (this.BoxTypeBorderColor != null ? this.BoxTypeBorderColor : this.DefaultBoxTypeBorderColor);
						this.ActualBackgroundColor = this.BackgroundColor != null
							? this.BackgroundColor
							: (this.BoxTypeBackgroundColor != null ? this.BoxTypeBackgroundColor : this.DefaultBoxTypeBackgroundColor);
						this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
							? this.BorderWidth
							: (!double.IsNaN(this.BoxTypeBorderWidth) ? this.BoxTypeBorderWidth : this.DefaultBoxTypeBorderWidth);
						this.ActualFocusBorderColor = this.FocusBorderColor != null
							? this.FocusBorderColor
							: (this.BoxTypeFocusBorderColor != null ? this.BoxTypeFocusBorderColor : this.DefaultBoxTypeFocusBorderColor);
						this.ActualFocusBorderWidth = !double.IsNaN(this.FocusBorderWidth)
							? this.FocusBorderWidth
							: (!double.IsNaN(this.BoxTypeFocusBorderWidth) ? this.BoxTypeFocusBorderWidth : this.DefaultBoxTypeFocusBorderWidth);
						this.ActualCornerRadius = CombineRadius(this.CornerRadius, CombineRadius(this.BoxTypeCornerRadius, this.DefaultBoxTypeCornerRadius));
						this.ActualContentPadding = CombineThickness(this.ContentPadding, CombineThickness(this.BoxTypeContentPadding, this.DefaultBoxTypeContentPadding));

						this.ActualUnderlineOpacity = !double.IsNaN(this.UnderlineOpacity)
							? this.UnderlineOpacity
							: (!double.IsNaN(this.BoxTypeUnderlineOpacity) ? this.BoxTypeUnderlineOpacity : this.DefaultBoxTypeUnderlineOpacity);
						this.ActualUnderlineRippleOpacity = !double.IsNaN(this.UnderlineRippleOpacity)
							? this.UnderlineRippleOpacity
							: (!double.IsNaN(this.BoxTypeUnderlineRippleOpacity) ? this.BoxTypeUnderlineRippleOpacity : this.DefaultBoxTypeUnderlineRippleOpacity);
						this.ActualUnderlineRippleWidth = !double.IsNaN(this.UnderlineRippleWidth)
							? this.UnderlineRippleWidth
							: (!double.IsNaN(this.BoxTypeUnderlineRippleWidth) ? this.BoxTypeUnderlineRippleWidth : this.DefaultBoxTypeUnderlineRippleWidth);
						this.ActualUnderlineRippleColor = this.UnderlineRippleColor != null
							? this.UnderlineRippleColor
							: (this.BoxTypeUnderlineRippleColor != null ? this.BoxTypeUnderlineRippleColor : this.DefaultBoxTypeUnderlineRippleColor);
						this.ActualUnderlineColor = this.UnderlineColor != null
							? this.UnderlineColor
							: (this.BoxTypeUnderlineColor != null ? this.BoxTypeUnderlineColor : this.DefaultBoxTypeUnderlineColor);
						this.ActualHoverUnderlineColor = this.HoverUnderlineColor != null
							? this.HoverUnderlineColor
							: (this.BoxTypeHoverUnderlineColor != null ? this.BoxTypeHoverUnderlineColor : this.DefaultBoxTypeHoverUnderlineColor);
						this.ActualUnderlineWidth = !double.IsNaN(this.UnderlineWidth)
							? this.UnderlineWidth
							: (!double.IsNaN(this.BoxTypeUnderlineWidth) ? this.BoxTypeUnderlineWidth : this.DefaultBoxTypeUnderlineWidth);
						this.ActualHoverUnderlineWidth = !double.IsNaN(this.HoverUnderlineWidth)
							? this.HoverUnderlineWidth
							: (!double.IsNaN(this.BoxTypeHoverUnderlineWidth) ? this.BoxTypeHoverUnderlineWidth : this.DefaultBoxTypeHoverUnderlineWidth);
						this.ActualHoverUnderlineOpacity = !double.IsNaN(this.HoverUnderlineOpacity)
							? this.HoverUnderlineOpacity
							: (!double.IsNaN(this.BoxTypeHoverUnderlineOpacity) ? this.BoxTypeHoverUnderlineOpacity : this.DefaultBoxTypeHoverUnderlineOpacity);
						this.ActualFocusUnderlineColor = this.FocusUnderlineColor != null
							? this.FocusUnderlineColor
							: (this.BoxTypeFocusUnderlineColor != null ? this.BoxTypeFocusUnderlineColor : this.DefaultBoxTypeFocusUnderlineColor);
						this.ActualFocusUnderlineOpacity = !double.IsNaN(this.FocusUnderlineOpacity)
							? this.FocusUnderlineOpacity
							: (!double.IsNaN(this.BoxTypeFocusUnderlineOpacity) ? this.BoxTypeFocusUnderlineOpacity : this.DefaultBoxTypeFocusUnderlineOpacity);
						this.ActualFocusUnderlineRippleOpacity = !double.IsNaN(this.FocusUnderlineRippleOpacity)
							? this.FocusUnderlineRippleOpacity
							: (!double.IsNaN(this.BoxTypeFocusUnderlineRippleOpacity) ? this.BoxTypeFocusUnderlineRippleOpacity : this.DefaultBoxTypeFocusUnderlineRippleOpacity);
						break;
					}

				// Border display: values fall back to the BorderType properties, then the
				// DefaultBorderType properties.
				case InputGroupDisplayType.Border:
					{
						this.ActualBorderColor = this.BorderColor != null
							? this.BorderColor
							: (this.BorderTypeBorderColor != null ? this.BorderTypeBorderColor : this.DefaultBorderTypeBorderColor);
						this.ActualBackgroundColor = this.BackgroundColor != null
							? this.BackgroundColor
							: (this.BorderTypeBackgroundColor != null ? this.BorderTypeBackgroundColor : this.DefaultBorderTypeBackgroundColor);
						this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
							? this.BorderWidth
							: (!double.IsNaN(this.BorderTypeBorderWidth) ? this.BorderTypeBorderWidth : this.DefaultBorderTypeBorderWidth);
						this.ActualFocusBorderColor = this.FocusBorderColor != null
							? this.FocusBorderColor
							: (this.BorderTypeFocusBorderColor != null ? this.BorderTypeFocusBorderColor : this.DefaultBorderTypeFocusBorderColor);
						this.ActualFocusBorderWidth = !double.IsNaN(this.FocusBorderWidth)
							? this.FocusBorderWidth
							: (!double.IsNaN(this.BorderTypeFocusBorderWidth) ? this.BorderTypeFocusBorderWidth : this.DefaultBorderTypeFocusBorderWidth);
						this.ActualCornerRadius = CombineRadius(this.CornerRadius, CombineRadius(this.BorderTypeCornerRadius, this.DefaultBorderTypeCornerRadius));
						this.ActualContentPadding = CombineThickness(this.ContentPadding, CombineThickness(this.BorderTypeContentPadding, this.DefaultBorderTypeContentPadding));

						this.ActualUnderlineOpacity = !double.IsNaN(this.UnderlineOpacity)
							? this.UnderlineOpacity
							: (!double.IsNaN(this.BorderTypeUnderlineOpacity) ? this.BorderTypeUnderlineOpacity : this.DefaultBorderTypeUnderlineOpacity);
						this.ActualUnderlineRippleOpacity = !double.IsNaN(this.UnderlineRippleOpacity)
							? this.UnderlineRippleOpacity
							: (!double.IsNaN(this.BorderTypeUnderlineRippleOpacity) ? this.BorderTypeUnderlineRippleOpacity : this.DefaultBorderTypeUnderlineRippleOpacity);
						this.ActualUnderlineRippleWidth = !double.IsNaN(this.UnderlineRippleWidth)
							? this.UnderlineRippleWidth
							: (!double.IsNaN(this.BorderTypeUnderlineRippleWidth) ? this.BorderTypeUnderlineRippleWidth : this.DefaultBorderTypeUnderlineRippleWidth);
						this.ActualUnderlineRippleColor = this.UnderlineRippleColor != null
							? this.UnderlineRippleColor
							: (this.BorderTypeUnderlineRippleColor != null ? this.BorderTypeUnderlineRippleColor : this.DefaultBorderTypeUnderlineRippleColor);
						this.ActualUnderlineColor = this.UnderlineColor != null
							? this.UnderlineColor
							: (this.BorderTypeUnderlineColor != null ? this.BorderTypeUnderlineColor : this.DefaultBorderTypeUnderlineColor);
						this.ActualHoverUnderlineColor = this.HoverUnderlineColor != null
							? this.HoverUnderlineColor
							: (this.BorderTypeHoverUnderlineColor != null ? this.BorderTypeHoverUnderlineColor : this.DefaultBorderTypeHoverUnderlineColor);
						this.ActualUnderlineWidth = !double.IsNaN(this.UnderlineWidth)
							? this.UnderlineWidth
							: (!double.IsNaN(this.BorderTypeUnderlineWidth) ? this.BorderTypeUnderlineWidth : this.DefaultBorderTypeUnderlineWidth);
						this.ActualHoverUnderlineWidth = !double.IsNaN(this.HoverUnderlineWidth)
							? this.HoverUnderlineWidth
							: (!double.IsNaN(this.BorderTypeHoverUnderlineWidth) ? this.BorderTypeHoverUnderlineWidth : this.DefaultBorderTypeHoverUnderlineWidth);
						this.ActualHoverUnderlineOpacity = !double.IsNaN(this.HoverUnderlineOpacity)
							? this.HoverUnderlineOpacity
							: (!double.IsNaN(this.BorderTypeHoverUnderlineOpacity) ? this.BorderTypeHoverUnderlineOpacity : this.DefaultBorderTypeHoverUnderlineOpacity);
						this.ActualFocusUnderlineColor = this.FocusUnderlineColor != null
							? this.FocusUnderlineColor
							: (this.BorderTypeFocusUnderlineColor != null ? this.BorderTypeFocusUnderlineColor : this.DefaultBorderTypeFocusUnderlineColor);
						this.ActualFocusUnderlineOpacity = !double.IsNaN(this.FocusUnderlineOpacity)
							? this.FocusUnderlineOpacity
							: (!double.IsNaN(this.BorderTypeFocusUnderlineOpacity) ? this.BorderTypeFocusUnderlineOpacity : this.DefaultBorderTypeFocusUnderlineOpacity);
						this.ActualFocusUnderlineRippleOpacity = !double.IsNaN(this.FocusUnderlineRippleOpacity)
							? this.FocusUnderlineRippleOpacity
							: (!double.IsNaN(this.BorderTypeFocusUnderlineRippleOpacity) ? this.BorderTypeFocusUnderlineRippleOpacity : this.DefaultBorderTypeFocusUnderlineRippleOpacity);
						break;
					}

				// Search display: values fall back to the SearchType properties, then the
				// DefaultSearchType properties.
				case InputGroupDisplayType.Search:
					{
						this.ActualBorderColor = this.BorderColor != null
							? this.BorderColor
							: (this.SearchTypeBorderColor != null ? this.SearchTypeBorderColor : this.DefaultSearchTypeBorderColor);
						this.ActualBackgroundColor = this.BackgroundColor != null
							? this.BackgroundColor
							: (this.SearchTypeBackgroundColor != null ? this.SearchTypeBackgroundColor : this.DefaultSearchTypeBackgroundColor);
						this.ActualBorderWidth = !double.IsNaN(this.BorderWidth)
							? this.BorderWidth
							: (!double.IsNaN(this.SearchTypeBorderWidth) ? this.SearchTypeBorderWidth : this.DefaultSearchTypeBorderWidth);
						this.ActualFocusBorderColor = this.FocusBorderColor != null
							? this.FocusBorderColor
							: (this.SearchTypeFocusBorderColor != null ? this.SearchTypeFocusBorderColor : this.DefaultSearchTypeFocusBorderColor);
						this.ActualFocusBorderWidth = !double.IsNaN(this.FocusBorderWidth)
							? this.FocusBorderWidth
							: (!double.IsNaN(this.SearchTypeFocusBorderWidth) ? this.SearchTypeFocusBorderWidth : this.DefaultSearchTypeFocusBorderWidth);
						this.ActualCornerRadius = CombineRadius(this.CornerRadius, CombineRadius(this.SearchTypeCornerRadius, this.DefaultSearchTypeCornerRadius));
						this.ActualContentPadding = CombineThickness(this.ContentPadding, CombineThickness(this.SearchTypeContentPadding, this.DefaultSearchTypeContentPadding));

						this.ActualUnderlineOpacity = !double.IsNaN(this.UnderlineOpacity)
							? this.UnderlineOpacity
							: (!double.IsNaN(this.SearchTypeUnderlineOpacity) ? this.SearchTypeUnderlineOpacity : this.DefaultSearchTypeUnderlineOpacity);
						this.ActualUnderlineRippleOpacity = !double.IsNaN(this.UnderlineRippleOpacity)
							? this.UnderlineRippleOpacity
							: (!double.IsNaN(this.SearchTypeUnderlineRippleOpacity) ? this.SearchTypeUnderlineRippleOpacity : this.DefaultSearchTypeUnderlineRippleOpacity);
						this.ActualUnderlineRippleWidth = !double.IsNaN(this.UnderlineRippleWidth)
							? this.UnderlineRippleWidth
							: (!double.IsNaN(this.SearchTypeUnderlineRippleWidth) ? this.SearchTypeUnderlineRippleWidth : this.DefaultSearchTypeUnderlineRippleWidth);
						this.ActualUnderlineRippleColor = this.UnderlineRippleColor != null
							? this.UnderlineRippleColor
							: (this.SearchTypeUnderlineRippleColor != null ? this.SearchTypeUnderlineRippleColor : this.DefaultSearchTypeUnderlineRippleColor);
						this.ActualUnderlineColor = this.UnderlineColor != null
							? this.UnderlineColor
							: (this.SearchTypeUnderlineColor != null ? this.SearchTypeUnderlineColor : this.DefaultSearchTypeUnderlineColor);
						this.ActualHoverUnderlineColor = this.HoverUnderlineColor != null
							? this.HoverUnderlineColor
							: (this.SearchTypeHoverUnderlineColor != null ? this.SearchTypeHoverUnderlineColor : this.DefaultSearchTypeHoverUnderlineColor);
						this.ActualUnderlineWidth = !double.IsNaN(this.UnderlineWidth)
							? this.UnderlineWidth
							: (!double.IsNaN(this.SearchTypeUnderlineWidth) ? this.SearchTypeUnderlineWidth : this.DefaultSearchTypeUnderlineWidth);
						this.ActualHoverUnderlineWidth = !double.IsNaN(this.HoverUnderlineWidth)
							? this.HoverUnderlineWidth
							: (!double.IsNaN(this.SearchTypeHoverUnderlineWidth) ? this.SearchTypeHoverUnderlineWidth : this.DefaultSearchTypeHoverUnderlineWidth);
						this.ActualHoverUnderlineOpacity = !double.IsNaN(this.HoverUnderlineOpacity)
							? this.HoverUnderlineOpacity
							: (!double.IsNaN(this.SearchTypeHoverUnderlineOpacity) ? this.SearchTypeHoverUnderlineOpacity : this.DefaultSearchTypeHoverUnderlineOpacity);
						this.ActualFocusUnderlineColor = this.FocusUnderlineColor != null
							? this.FocusUnderlineColor
							: (this.SearchTypeFocusUnderlineColor != null ? this.SearchTypeFocusUnderlineColor : this.DefaultSearchTypeFocusUnderlineColor);
						this.ActualFocusUnderlineOpacity = !double.IsNaN(this.FocusUnderlineOpacity)
							? this.FocusUnderlineOpacity
							: (!double.IsNaN(this.SearchTypeFocusUnderlineOpacity) ? this.SearchTypeFocusUnderlineOpacity : this.DefaultSearchTypeFocusUnderlineOpacity);
						this.ActualFocusUnderlineRippleOpacity = !double.IsNaN(this.FocusUnderlineRippleOpacity)
							? this.FocusUnderlineRippleOpacity
							: (!double.IsNaN(this.SearchTypeFocusUnderlineRippleOpacity) ? this.SearchTypeFocusUnderlineRippleOpacity : this.DefaultSearchTypeFocusUnderlineRippleOpacity);
						break;
					}
			}
		}

		/// <summary>
		/// Applies the already resolved Actual values to the view's elements, so it shows whatever
		/// UpdateInputGroupTheme last computed. Focus takes precedence over hover. An element
		/// driven by a running animation is not written to, so a static value does not cut an
		/// animation short halfway.
		/// </summary>
		private void UpdateInputGroup()
		{
			this.ForLabels(l =>
			{
			});

			this.ForInputs(i =>
			{
			});

			var el = this.View.MainBox;
			var border = this.View.BorderBox;

			var underline = this.View.Underline;
			var rippleElement = this.View.UnderlineRipple;

			// An animation that has not been created yet counts as not running. Before
			// EnsureAnimations has run, every element therefore gets its static value.
			var rippleRunning = _rippleAnimation != null && _rippleAnimation.PlayState == KeyFrameAnimationPlayState.Running;
			var underlineRunning = _underlineAnimation != null && _underlineAnimation.PlayState == KeyFrameAnimationPlayState.Running;
			var borderRunning = _borderAnimation != null && _borderAnimation.PlayState == KeyFrameAnimationPlayState.Running;

			// Corner radius, background and padding are applied on every call, regardless of
			// focus, hover or animation state. Both boxes get the same radius.
			NativeUI.SetBorderRadius(el, this.ActualCornerRadius);
			NativeUI.SetBorderRadius(border, this.ActualCornerRadius);

			NativeUI.SetBackgroundColor(el, this.ActualBackgroundColor);
			NativeUI.SetPadding(el, this.ActualContentPadding);

			// While focused, the border takes the focus colour and focus width. The underline gets
			// only the focus underline colour, so its opacity and height stay at whatever was last
			// set.
			if (this.IsFocused)
			{
				// reconcile animation
				if (!borderRunning)
				{
					NativeUI.SetBorderColor(border, this.ActualFocusBorderColor);
					// The single focus width becomes a uniform Thickness. For example, an
					// ActualFocusBorderWidth of 2 gives 2 on all four sides.
					NativeUI.SetBorderWidth(border, new Thickness(ActualFocusBorderWidth));
				}

				if (!underlineRunning)
				{
					NativeUI.SetBackgroundColor(underline, this.ActualFocusUnderlineColor);
				}
			}
			else
			{
				if (!underlineRunning)
				{
					// Hover is only considered when the group is not focused. A focused, hovered
					// group therefore uses the focus values from the branch above. The hover
					// branch sets colour, opacity and height together, so moving in and out of
					// hover fully swaps all three.
					if (this.IsHovered)
					{
						NativeUI.SetBackgroundColor(underline, this.ActualHoverUnderlineColor);
						NativeUI.SetOpacity(underline, this.ActualHoverUnderlineOpacity);
						NativeUI.SetHeight(underline, this.ActualHoverUnderlineWidth);
					}
					else
					{
						NativeUI.SetBackgroundColor(underline, this.ActualUnderlineColor);
						NativeUI.SetOpacity(underline, this.ActualUnderlineOpacity);
						NativeUI.SetHeight(underline, this.ActualUnderlineWidth);
					}
				}


				// With the border animation idle and the group unfocused, the border returns to
				// its resting colour and width. For example, an ActualBorderWidth of 1 becomes
				// Thickness 1 on every side.
				if (!borderRunning)
				{
					NativeUI.SetBorderColor(border, this.ActualBorderColor);

					NativeUI.SetBorderWidth(border, new Thickness(this.ActualBorderWidth));
				}

				if (!underlineRunning)
				{
					NativeUI.SetBackgroundColor(el, this.ActualBackgroundColor);
				}

			}

			// The ripple element is reset in both the focused and the unfocused state whenever its
			// animation is not running. This restores its resting colour, height and opacity.
			if (!rippleRunning)
			{
				NativeUI.SetBackgroundColor(rippleElement, this.ActualUnderlineRippleColor);
				NativeUI.SetHeight(rippleElement, this.ActualUnderlineRippleWidth);
				NativeUI.SetOpacity(rippleElement, this.ActualUnderlineRippleOpacity);
			}

		}

		/// <summary>
		/// A new timing object is built on every read. All three animations in EnsureAnimations use
		/// it, so they share a duration of 300 and the same ease-out curve.
		/// </summary>
		private AnimationKeyFrameEffectTiming LabelShiftAnimationTiming
		{
			get
			{
				return new Infragistics.AnimationKeyFrameEffectTiming()
				{
					Duration = 300,
					Easing = KeyFrameEffectEasing.EaseOut
				};
			}
		}

		/// <summary>
		/// Asks every input, label, prefix and suffix view, in that order, to recompute its shift
		/// position. It is run for each of the four groups, so any child that changed is updated as
		/// well as the others.
		/// </summary>
		[DontObfuscate]
		internal void OnChildrenMutated()
		{
			this.ForInputs(l =>
			{
				l.View.UpdateShiftPosition();
			});
			this.ForLabels(l =>
			{
				l.View.UpdateShiftPosition();
			});
			this.ForPrefixes(l =>
			{
				l.View.UpdateShiftPosition();
			});
			this.ForSuffixes(l =>
			{
				l.View.UpdateShiftPosition();
			});

		}

		/// <summary>
		/// Each animation is created only while its field is still null, so repeated calls reuse
		/// the existing animations. The keyframe values are the Actual colours and widths at the
		/// moment of creation. A later theme change therefore does not reach an animation that
		/// already exists. The view's animation factory is ensured before any animation is built
		/// through KeyFrameAnimationFactory.Instance.
		/// </summary>
		private void EnsureAnimations()
		{
			var v = this.View;
			v.EnsureAnimationFactory();
			if (_underlineAnimation == null)
			{
				// Two keyframes animate the underline's background: the first uses the resting
				// border colour and the second the focus border colour.
				_underlineAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
					v.CreateUnderlineAnimationEffect(this.LabelShiftAnimationTiming)
						.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, this.ActualBorderColor)
					)
						.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, this.ActualFocusBorderColor)
					)
				);
			}

			if (_borderAnimation == null)
			{
				// Border colour always animates from resting to focus colour. Thickness is
				// animated only for the Border and Search display types. For example, in Border
				// with ActualBorderWidth 1 and ActualFocusBorderWidth 2, the thickness goes from 1
				// to 2. In Line or Box, both keyframes hold thickness 0.
				_borderAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
					v.CreateBorderAnimationEffect(this.LabelShiftAnimationTiming)
						.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BorderBrush, this.ActualBorderColor),
						new AnimationKeyFrameProperty(UIElementPropertyId.BorderThickness, this.DisplayType == InputGroupDisplayType.Border || this.DisplayType == InputGroupDisplayType.Search ? new Thickness(this.ActualBorderWidth) : new Thickness(0))
					)
						.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BorderBrush, this.ActualFocusBorderColor),
						new AnimationKeyFrameProperty(UIElementPropertyId.BorderThickness, this.DisplayType == InputGroupDisplayType.Border || this.DisplayType == InputGroupDisplayType.Search ? new Thickness(this.ActualFocusBorderWidth) : new Thickness(0))
					)
				);
			}

			if (_rippleAnimation == null)
			{
				// The ripple keeps the focus border colour throughout. It grows horizontally from
				// half scale to full scale and fades from opacity 0 to 1. ScaleY stays at 1, so
				// only its width changes.
				_rippleAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(
					v.CreateRippleAnimationEffect(this.LabelShiftAnimationTiming)
						.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, this.ActualFocusBorderColor),
						new AnimationKeyFrameProperty(UIElementPropertyId.Scale, new ScaleTransform()
						{
							ScaleX = 0.5,
							ScaleY = 1.00
						}),
						new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 0.0)
					)
						.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, this.ActualFocusBorderColor),
						new AnimationKeyFrameProperty(UIElementPropertyId.Scale, new ScaleTransform()
						{
							ScaleX = 1.00,
							ScaleY = 1.00
						}),
						new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 1.0)
					)
				);
			}

		}

		/// <summary>
		/// True when at least one input reports HasValue. Every input is visited even after a
		/// match, and a group with no inputs yields false. The flag is captured by the lambda
		/// because ForInputs returns nothing.
		/// </summary>
		public bool InputHasValue
		{
			get
			{
				var hasVal = false;
				this.ForInputs(i =>
				{
					if (i.HasValue)
					{
						hasVal = true;
					}
				});

				return hasVal;
			}
		}

		#region Events
		public event EventHandler<EventArgs> LostFocus;
		public event EventHandler<EventArgs> GotFocus;
		#endregion

		/// <summary>
		/// Expansion is settled before focus is cleared. If the user has set IsExpanded, that
		/// choice is kept. Otherwise the group stays expanded only while some input holds a value.
		/// For example, with no user setting and all inputs empty, ActualIsExpanded becomes false.
		/// </summary>
		internal void OnLostFocus()
		{
			this.ActualIsExpanded = _hasUserIsExpanded ? this.IsExpanded : this.InputHasValue;
			this.IsFocused = false;

			// LostFocus is raised last, so handlers already see the updated expansion and
			// IsFocused. The null check skips raising it when nothing is subscribed.
			if (this.LostFocus != null)
			{
				LostFocus(this, EventArgs.Empty);
			}
		}
	}
}
