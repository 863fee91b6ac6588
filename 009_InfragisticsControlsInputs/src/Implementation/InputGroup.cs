/*
 * Reacts to property changes on the input group by name and sends each one to the refresh it
 * needs: theme recomputation, invalidated animations followed by a redraw, a resize, or the focus
 * and expansion handlers. Group-level state (density, base theme, display type, expanded state) is
 * pushed down to child labels, prefixes, inputs and suffixes through the ForLabels, ForPrefixes,
 * ForInputs and ForSuffixes helpers. Each child kind has its own shift-type enum, and Search is
 * mapped to the Border variant in all four. Two static helpers merge a partly specified corner
 * radius or thickness with defaults, where a NaN component means "take the default".
 */
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media.Animation;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Theming.Implementation;
using System.Windows.Threading;
using Infragistics.Controls;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
	internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
	{
        #region Methods
        /// <summary>
        /// Central switch over the changed property's name; names that match no case are ignored.
        /// Old and new values are not read, so each case reads the current property values instead.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch(propertyName)
            {
                // A new base theme first refreshes the defaults, then recomputes the group theme
                // from them. Labels get the theme with Default replaced by Indigo, so a label is
                // never handed Default.
                case BaseThemePropertyName:
                {
                    UpdateDefaults(BaseTheme);
                    UpdateInputGroupTheme();
                    ForLabels(l => l.BaseTheme = BaseTheme == BaseControlTheme.Default ? BaseControlTheme.Indigo : BaseTheme);
                    break;
                }
                // Resolved visual values and hover state feed the drawn border, underline and
                // ripple. All three animation-dirty flags are raised before UpdateInputGroup, so
                // the redraw rebuilds every animation rather than reusing ones built from old
                // values.
                case ActualBorderColorPropertyName:
                case ActualBackgroundColorPropertyName:
                case ActualBorderWidthPropertyName:
                case ActualFocusBorderColorPropertyName:
                case ActualFocusBorderWidthPropertyName:
                case ActualCornerRadiusPropertyName:
                case ActualContentPaddingPropertyName:
                case ActualUnderlineOpacityPropertyName:
                case ActualUnderlineRippleOpacityPropertyName:
                case ActualUnderlineRippleWidthPropertyName:
                case ActualUnderlineRippleColorPropertyName:
                case ActualUnderlineColorPropertyName:
                case ActualHoverUnderlineColorPropertyName:
                case ActualUnderlineWidthPropertyName:
                case ActualHoverUnderlineWidthPropertyName:
                case ActualHoverUnderlineOpacityPropertyName:
                case ActualFocusUnderlineColorPropertyName:
                case ActualFocusUnderlineOpacityPropertyName:
                case ActualFocusUnderlineRippleOpacityPropertyName:
                case IsHoveredPropertyName:
                {
                    // Setting the flags before the update matters: if UpdateInputGroup ran first,
                    // it would still see them clear.
                    _rippleAnimationDirty = true;
                    _underlineAnimationDirty = true;
                    _borderAnimationDirty = true;
                    UpdateInputGroup();
                    break;
                }
                // User-set values, whether unprefixed, per display type (Line, Box, Border) or the
                // display type itself, only feed the theme computation that produces the Actual
                // values. Those Actual changes come back through the case above to trigger the
                // redraw.
                case "BorderColor":
                case "BackgroundColor":
                case "BorderWidth":
                case "FocusBorderColor":
                case "FocusBorderWidth":
                case "CornerRadius":
                case "ContentPadding":
                case "UnderlineOpacity":
                case "UnderlineRippleOpacity":
                case "UnderlineRippleWidth":
                case "UnderlineRippleColor":
                case "UnderlineColor":
                case "HoverUnderlineColor":
                case "UnderlineWidth":
                case "HoverUnderlineWidth":
                case "HoverUnderlineOpacity":
                case "FocusUnderlineColor":
                case "FocusUnderlineOpacity":
                case "FocusUnderlineRippleOpacity":
                case LineTypeBorderColorPropertyName:
                case LineTypeBackgroundColorPropertyName:
                case LineTypeBorderWidthPropertyName:
                case LineTypeFocusBorderColorPropertyName:
                case LineTypeFocusBorderWidthPropertyName:
                case LineTypeCornerRadiusPropertyName:
                case LineTypeContentPaddingPropertyName:
                case LineTypeUnderlineOpacityPropertyName:
                case LineTypeUnderlineRippleOpacityPropertyName:
                case LineTypeUnderlineRippleWidthPropertyName:
                case LineTypeUnderlineRippleColorPropertyName:
                case LineTypeUnderlineColorPropertyName:
                case LineTypeHoverUnderlineColorPropertyName:
                case LineTypeUnderlineWidthPropertyName:
                case LineTypeHoverUnderlineWidthPropertyName:
                case LineTypeHoverUnderlineOpacityPropertyName:
                case LineTypeFocusUnderlineColorPropertyName:
                case LineTypeFocusUnderlineOpacityPropertyName:
                case LineTypeFocusUnderlineRippleOpacityPropertyName:
                case BoxTypeBorderColorPropertyName:
                case BoxTypeBackgroundColorPropertyName:
                case BoxTypeBorderWidthPropertyName:
                case BoxTypeFocusBorderColorPropertyName:
                case BoxTypeFocusBorderWidthPropertyName:
                case BoxTypeCornerRadiusPropertyName:
                case BoxTypeContentPaddingPropertyName:
                case BoxTypeUnderlineOpacityPropertyName:
                case BoxTypeUnderlineRippleOpacityPropertyName:
                case BoxTypeUnderlineRippleWidthPropertyName:
                case BoxTypeUnderlineRippleColorPropertyName:
                case BoxTypeUnderlineColorPropertyName:
                case BoxTypeHoverUnderlineColorPropertyName:
                case BoxTypeUnderlineWidthPropertyName:
                case BoxTypeHoverUnderlineWidthPropertyName:
                case BoxTypeHoverUnderlineOpacityPropertyName:
                case BoxTypeFocusUnderlineColorPropertyName:
                case BoxTypeFocusUnderlineOpacityPropertyName:
                case BoxTypeFocusUnderlineRippleOpacityPropertyName:
                case BorderTypeBorderColorPropertyName:
                case BorderTypeBackgroundColorPropertyName:
                case BorderTypeBorderWidthPropertyName:
                case BorderTypeFocusBorderColorPropertyName:
                case BorderTypeFocusBorderWidthPropertyName:
                case BorderTypeCornerRadiusPropertyName:
                case BorderTypeContentPaddingPropertyName:
                case BorderTypeUnderlineOpacityPropertyName:
                case BorderTypeUnderlineRippleOpacityPropertyName:
                case BorderTypeUnderlineRippleWidthPropertyName:
                case BorderTypeUnderlineRippleColorPropertyName:
                case BorderTypeUnderlineColorPropertyName:
                case BorderTypeHoverUnderlineColorPropertyName:
                case BorderTypeUnderlineWidthPropertyName:
                case BorderTypeHoverUnderlineWidthPropertyName:
                case BorderTypeHoverUnderlineOpacityPropertyName:
                case BorderTypeFocusUnderlineColorPropertyName:
                case BorderTypeFocusUnderlineOpacityPropertyName:
                case BorderTypeFocusUnderlineRippleOpacityPropertyName:
                case DisplayTypePropertyName:
                {
                    UpdateInputGroupTheme();
                    break;
                }
                // The view is resized before the theme is recomputed, so the theme work runs with
                // the size for the new density.
                case ActualDensityPropertyName:
                {
                    View.UpdateSize();
                    UpdateInputGroupTheme();
                    break;
                }
                // Density is not used directly; Default is resolved to Cosy and stored in
                // ActualDensity, which is the value UpdateLabels and UpdateInputs pass to
                // children. For example, Density = Default gives ActualDensity = Cosy.
                case DensityPropertyName:
                {
                    ActualDensity = Density == ControlDisplayDensity.Default ? ControlDisplayDensity.Cosy : Density;
                    break;
                }
                // The focus handler runs before the redraw, so any state it changes is in place
                // when the group is updated.
                case IsFocusedPropertyName:
                {
                    OnIsFocusedChanged();
                    UpdateInputGroup();
                    break;
                }
                case IsExpandedPropertyName:
                {
                    // Records that the expanded state was set explicitly through IsExpanded, then
                    // mirrors it into ActualIsExpanded. Any expansion work happens in the
                    // ActualIsExpandedPropertyName case, not here.
                    this._hasUserIsExpanded = true;
                    ActualIsExpanded = IsExpanded;
                    break;
                }
                case ActualIsExpandedPropertyName:
                {
                    OnActualIsExpandedChanged();
                    break;
                }
                case IsDisabledPropertyName:
                {
                    // While disabled, the main box is not hit-test visible, so it gets no pointer
                    // input.
                    NativeUI.SetHitTestVisible(View.MainBox, !IsDisabled);
                    break;
                }
            }
        }

        /// <summary>
        /// Builds a radius corner by corner, keeping any non-NaN value and taking the default for
        /// NaN corners. Example: radius (NaN, 4, NaN, 4) with default (2, 2, 2, 2) gives (2, 4, 2,
        /// 4). The argument order is TopLeft, TopRight, BottomRight, BottomLeft.
        /// </summary>
        internal static CornerRadius CombineRadius(CornerRadius radius, CornerRadius defaultRadius) => new CornerRadius(
            !double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
            !double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
            !double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
            !double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft);

        /// <summary>
        /// Same merge as CombineRadius, per side, in Left, Top, Right, Bottom order. Example: (NaN,
        /// 8, NaN, 8) over (4, 4, 4, 4) gives (4, 8, 4, 8).
        /// </summary>
        internal static Thickness CombineThickness(Thickness thickness, Thickness defaultThickness) => new Thickness(
            !double.IsNaN(thickness.Left) ? thickness.Left : defaultThickness.Left,
            !double.IsNaN(thickness.Top) ? thickness.Top : defaultThickness.Top,
            !double.IsNaN(thickness.Right) ? thickness.Right : defaultThickness.Right,
            !double.IsNaN(thickness.Bottom) ? thickness.Bottom : defaultThickness.Bottom);

        /// <summary>
        /// Brings every label in line with the group's resolved density, effective theme, display
        /// type and expanded state.
        /// </summary>
        private void UpdateLabels()
        {
            ForLabels(l =>
            {
                l.Density = ActualDensity;
                // Uses the same Default-to-Indigo mapping as the BaseTheme case, so the two paths
                // always agree on a label's theme.
                l.BaseTheme = BaseTheme == BaseControlTheme.Default ? BaseControlTheme.Indigo : BaseTheme;

                // A DisplayType value with no case leaves the label's ShiftType as it was.
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = LabelShiftType.Line;
                        break;
                    case InputGroupDisplayType.Box:
                        l.ShiftType = LabelShiftType.Box;
                        break;
                    case InputGroupDisplayType.Border:
                    case InputGroupDisplayType.Search:
                        l.ShiftType = LabelShiftType.Border;
                        break;
                }

                // The label's shifted state follows ActualIsExpanded, not IsExpanded. The second
                // argument is passed as false.
                l.SetIsShifted(ActualIsExpanded, false);
            });
        }

        /// <summary>
        /// Sets each prefix's shift type from the display type. Density and theme are not passed to
        /// prefixes here.
        /// </summary>
        private void UpdatePrefixes()
        {
            ForPrefixes(l =>
            {
                // Search shares the Border shift type; any unlisted DisplayType leaves ShiftType
                // unchanged.
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = PrefixShiftType.Line;
                        break;
                    case InputGroupDisplayType.Box:
                        l.ShiftType = PrefixShiftType.Box;
                        break;
                    case InputGroupDisplayType.Border:
                    case InputGroupDisplayType.Search:
                        l.ShiftType = PrefixShiftType.Border;
                        break;
                }
            });
        }

        /// <summary>
        /// Pushes density and display type to each input and sets its shown state from
        /// ShouldInputBeShown.
        /// </summary>
        private void UpdateInputs()
        {
            ForInputs(l =>
            {
                l.Density = ActualDensity;

                // Same display-type mapping as for labels, with Search treated as Border and
                // unlisted values left unchanged.
                switch(DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = InputShiftType.Line;
                        break;
                    case InputGroupDisplayType.Box:
                        l.ShiftType = InputShiftType.Box;
                        break;
                    case InputGroupDisplayType.Border:
                    case InputGroupDisplayType.Search:
                        l.ShiftType = InputShiftType.Border;
                        break;
                }

                // The shown state comes from ShouldInputBeShown rather than directly from the
                // expanded state. The second argument is passed as false, as for labels.
                l.SetIsShown(ShouldInputBeShown, false);
            });
        }

        /// <summary>
        /// Mirrors UpdatePrefixes for suffixes: only the shift type is set.
        /// </summary>
        private void UpdateSuffixes()
        {
            ForSuffixes(l =>
            {
                // Search maps to Border here too, keeping all four child kinds consistent for the
                // same DisplayType.
                switch (DisplayType)
                {
                    case InputGroupDisplayType.Line:
                        l.ShiftType = SuffixShiftType.Line;
                        break;
                    case InputGroupDisplayType.Box:
                        l.ShiftType = SuffixShiftType.Box;
                        break;
                    case InputGroupDisplayType.Border:
                    case InputGroupDisplayType.Search:
                        l.ShiftType = SuffixShiftType.Border;
                        break;
                }
            });
        }
        #endregion // Methods
    }
}
