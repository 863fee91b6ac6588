/*
 * The partial Button class works out the button's effective look and pushes it onto its template
 * element. UpdateButtonTheme fills every Actual* property by falling back from the per-instance
 * value, to the value for the current display style, to that style's default. UpdateButton only
 * reads those Actual* values, together with the IsDisabled, IsFocused and IsHover flags. It
 * applies border, shadow elevation, background, ripple and label colors to View.Button and
 * View.Label. A change to an input property therefore shows up only after UpdateButtonTheme runs
 * and UpdateButton follows. The focus and hover handlers flip a state flag and call UpdateButton,
 * while the click and focus-event handlers raise the public events.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Controls.Theming.Implementation;
namespace Infragistics.Controls.Inputs.Implementation
{
    #region Button Enhancements
    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Resolves every Actual* visual value for the current DisplayType using a three-level
        /// fallback: instance property, then style-specific property, then style default. An unset
        /// value is marked as null for colors, a negative number for elevations and NaN for border
        /// widths. For example, with DisplayType Outlined, BorderColor null and OutlinedBorderColor
        /// set, ActualBorderColor takes the outlined color. If DisplayType matches none of the five
        /// cases, the style-dependent Actual values keep whatever they held before.
        /// </summary>
        private void UpdateButtonTheme()

        {
            // ElevationMode.Invalid marks the mode as unset, so the default mode is used instead.
            // The three shadow colors have no override layer here and always come from their
            // defaults.
            this.ActualElevationMode = (this.ElevationMode != ElevationMode.Invalid) ? this.ElevationMode : this.DefaultElevationMode;
            this.ActualUmbraShadowColor = this.DefaultUmbraShadowColor;
            this.ActualPenumbraShadowColor = this.DefaultPenumbraShadowColor;
            this.ActualAmbientShadowColor = this.DefaultAmbientShadowColor;

            switch (this.DisplayType)
            {
                case ButtonDisplayStyle.Raised:
                    // A null color at one level means that level was not set, so the ?? chain
                    // moves on to the next one. The style default is the last resort.
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.RaisedDisabledBackgroundColor ?? this.DefaultRaisedDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.RaisedDisabledBorderColor ?? this.DefaultRaisedDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.RaisedDisabledTextColor ?? this.DefaultRaisedDisabledTextColor;
                    // Elevations use a negative value to mean unset, so 0 is a real choice that
                    // wins. For example, DisabledElevation 0 with RaisedDisabledElevation 2 gives
                    // 0. DisabledElevation -1 with RaisedDisabledElevation 2 gives 2.
                    this.ActualDisabledElevation = this.DisabledElevation >= 0 ? this.DisabledElevation : this.RaisedDisabledElevation >= 0 ? this.RaisedDisabledElevation : this.DefaultRaisedDisabledElevation;
                    this.ActualRestingElevation = this.RestingElevation >= 0 ? this.RestingElevation : this.RaisedRestingElevation >= 0 ? this.RaisedRestingElevation : this.DefaultRaisedRestingElevation;
                    this.ActualHoverElevation = this.HoverElevation >= 0 ? this.HoverElevation : this.RaisedHoverElevation >= 0 ? this.RaisedHoverElevation : this.DefaultRaisedHoverElevation;
                    this.ActualFocusElevation = this.FocusElevation >= 0 ? this.FocusElevation : this.RaisedFocusElevation >= 0 ? this.RaisedFocusElevation : this.DefaultRaisedFocusElevation;
                    this.ActualBorderColor = this.BorderColor ?? this.RaisedBorderColor ?? this.DefaultRaisedBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.RaisedBackgroundColor ?? this.DefaultRaisedBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.RaisedHoverBackgroundColor ?? this.DefaultRaisedHoverBackgroundColor;
                    // The radius calls are nested so the instance radius is combined with the
                    // result of combining the style radius and the style default. This follows the
                    // same instance, style, default order as the other properties.
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.RaisedCornerRadius, this.DefaultRaisedCornerRadius));
                    // NaN marks an unset border width, so a width of 0 is kept as an explicit
                    // value rather than skipped.
                    this.ActualBorderWidth = !Double.IsNaN(this.BorderWidth) ? this.BorderWidth : !Double.IsNaN(this.RaisedBorderWidth) ? this.RaisedBorderWidth : this.DefaultRaisedBorderWidth;
                    this.ActualRippleColor = this.RippleColor ?? this.RaisedRippleColor ?? this.DefaultRaisedRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.RaisedFocusBackgroundColor ?? this.DefaultRaisedFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.RaisedFocusTextColor ?? this.DefaultRaisedFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.RaisedTextColor ?? this.DefaultRaisedTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.RaisedHoverTextColor ?? this.DefaultRaisedHoverTextColor;
                    break;
                case ButtonDisplayStyle.Outlined:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.OutlinedDisabledBackgroundColor ?? this.DefaultOutlinedDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.OutlinedDisabledBorderColor ?? this.DefaultOutlinedDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.OutlinedDisabledTextColor ?? this.DefaultOutlinedDisabledTextColor;
                    this.ActualDisabledElevation = this.DisabledElevation >= 0 ? this.DisabledElevation : this.OutlinedDisabledElevation >= 0 ? this.OutlinedDisabledElevation : this.DefaultOutlinedDisabledElevation;
                    this.ActualRestingElevation = this.RestingElevation >= 0 ? this.RestingElevation : this.OutlinedRestingElevation >= 0 ? this.OutlinedRestingElevation : this.DefaultOutlinedRestingElevation;
                    this.ActualHoverElevation = this.HoverElevation >= 0 ? this.HoverElevation : this.OutlinedHoverElevation >= 0 ? this.OutlinedHoverElevation : this.DefaultOutlinedHoverElevation;
                    this.ActualFocusElevation = this.FocusElevation >= 0 ? this.FocusElevation : this.OutlinedFocusElevation >= 0 ? this.OutlinedFocusElevation : this.DefaultOutlinedFocusElevation;
                    this.ActualBorderColor = this.BorderColor ?? this.OutlinedBorderColor ?? this.DefaultOutlinedBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.OutlinedBackgroundColor ?? this.DefaultOutlinedBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.OutlinedHoverBackgroundColor ?? this.DefaultOutlinedHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.OutlinedCornerRadius, this.DefaultOutlinedCornerRadius));
                    this.ActualBorderWidth = !Double.IsNaN(this.BorderWidth) ? this.BorderWidth : !Double.IsNaN(this.OutlinedBorderWidth) ? this.OutlinedBorderWidth : this.DefaultOutlinedBorderWidth;
                    this.ActualRippleColor = this.RippleColor ?? this.OutlinedRippleColor ?? this.DefaultOutlinedRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.OutlinedFocusBackgroundColor ?? this.DefaultOutlinedFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.OutlinedFocusTextColor ?? this.DefaultOutlinedFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.OutlinedTextColor ?? this.DefaultOutlinedTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.OutlinedHoverTextColor ?? this.DefaultOutlinedHoverTextColor;
                    break;
                case ButtonDisplayStyle.Flat:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.FlatDisabledBackgroundColor ?? this.DefaultFlatDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.FlatDisabledBorderColor ?? this.DefaultFlatDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.FlatDisabledTextColor ?? this.DefaultFlatDisabledTextColor;
                    this.ActualDisabledElevation = this.DisabledElevation >= 0 ? this.DisabledElevation : this.FlatDisabledElevation >= 0 ? this.FlatDisabledElevation : this.DefaultFlatDisabledElevation;
                    this.ActualRestingElevation = this.RestingElevation >= 0 ? this.RestingElevation : this.FlatRestingElevation >= 0 ? this.FlatRestingElevation : this.DefaultFlatRestingElevation;
                    this.ActualHoverElevation = this.HoverElevation >= 0 ? this.HoverElevation : this.FlatHoverElevation >= 0 ? this.FlatHoverElevation : this.DefaultFlatHoverElevation;
                    this.ActualFocusElevation = this.FocusElevation >= 0 ? this.FocusElevation : this.FlatFocusElevation >= 0 ? this.FlatFocusElevation : this.DefaultFlatFocusElevation;
                    this.ActualBorderColor = this.BorderColor ?? this.FlatBorderColor ?? this.DefaultFlatBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.FlatBackgroundColor ?? this.DefaultFlatBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.FlatHoverBackgroundColor ?? this.DefaultFlatHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.FlatCornerRadius, this.DefaultFlatCornerRadius));
                    this.ActualBorderWidth = !Double.IsNaN(this.BorderWidth) ? this.BorderWidth : !Double.IsNaN(this.FlatBorderWidth) ? this.FlatBorderWidth : this.DefaultFlatBorderWidth;
                    this.ActualRippleColor = this.RippleColor ?? this.FlatRippleColor ?? this.DefaultFlatRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.FlatFocusBackgroundColor ?? this.DefaultFlatFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.FlatFocusTextColor ?? this.DefaultFlatFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.FlatTextColor ?? this.DefaultFlatTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.FlatHoverTextColor ?? this.DefaultFlatHoverTextColor;
                    break;
                case ButtonDisplayStyle.Icon:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.IconDisabledBackgroundColor ?? this.DefaultIconDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.IconDisabledBorderColor ?? this.DefaultIconDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.IconDisabledTextColor ?? this.DefaultIconDisabledTextColor;
                    this.ActualDisabledElevation = this.DisabledElevation >= 0 ? this.DisabledElevation : this.IconDisabledElevation >= 0 ? this.IconDisabledElevation : this.DefaultIconDisabledElevation;
                    this.ActualRestingElevation = this.RestingElevation >= 0 ? this.RestingElevation : this.IconRestingElevation >= 0 ? this.IconRestingElevation : this.DefaultIconRestingElevation;
                    this.ActualHoverElevation = this.HoverElevation >= 0 ? this.HoverElevation : this.IconHoverElevation >= 0 ? this.IconHoverElevation : this.DefaultIconHoverElevation;
                    this.ActualFocusElevation = this.FocusElevation >= 0 ? this.FocusElevation : this.IconFocusElevation >= 0 ? this.IconFocusElevation : this.DefaultIconFocusElevation;
                    this.ActualBorderColor = this.BorderColor ?? this.IconBorderColor ?? this.DefaultIconBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.IconBackgroundColor ?? this.DefaultIconBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.IconHoverBackgroundColor ?? this.DefaultIconHoverBackgroundColor;
                    // The Icon style does not inline its radius like the other styles. It
                    // delegates to UpdateActualIconCornerRadius because its default depends on the
                    // current display density.
                    this.UpdateActualIconCornerRadius();
                    this.ActualBorderWidth = !Double.IsNaN(this.BorderWidth) ? this.BorderWidth : !Double.IsNaN(this.IconBorderWidth) ? this.IconBorderWidth : this.DefaultIconBorderWidth;
                    this.ActualRippleColor = this.RippleColor ?? this.IconRippleColor ?? this.DefaultIconRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.IconFocusBackgroundColor ?? this.DefaultIconFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.IconFocusTextColor ?? this.DefaultIconFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.IconTextColor ?? this.DefaultIconTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.IconHoverTextColor ?? this.DefaultIconHoverTextColor;
                    break;
                case ButtonDisplayStyle.Fab:
                    this.ActualDisabledBackgroundColor = this.DisabledBackgroundColor ?? this.FabDisabledBackgroundColor ?? this.DefaultFabDisabledBackgroundColor;
                    this.ActualDisabledBorderColor = this.DisabledBorderColor ?? this.FabDisabledBorderColor ?? this.DefaultFabDisabledBorderColor;
                    this.ActualDisabledTextColor = this.DisabledTextColor ?? this.FabDisabledTextColor ?? this.DefaultFabDisabledTextColor;
                    this.ActualDisabledElevation = this.DisabledElevation >= 0 ? this.DisabledElevation : this.FabDisabledElevation >= 0 ? this.FabDisabledElevation : this.DefaultFabDisabledElevation;
                    this.ActualRestingElevation = this.RestingElevation >= 0 ? this.RestingElevation : this.FabRestingElevation >= 0 ? this.FabRestingElevation : this.DefaultFabRestingElevation;
                    this.ActualHoverElevation = this.HoverElevation >= 0 ? this.HoverElevation : this.FabHoverElevation >= 0 ? this.FabHoverElevation : this.DefaultFabHoverElevation;
                    this.ActualFocusElevation = this.FocusElevation >= 0 ? this.FocusElevation : this.FabFocusElevation >= 0 ? this.FabFocusElevation : this.DefaultFabFocusElevation;
                    this.ActualBorderColor = this.BorderColor ?? this.FabBorderColor ?? this.DefaultFabBorderColor;
                    this.ActualBackgroundColor = this.BackgroundColor ?? this.FabBackgroundColor ?? this.DefaultFabBackgroundColor;
                    this.ActualHoverBackgroundColor = this.HoverBackgroundColor ?? this.FabHoverBackgroundColor ?? this.DefaultFabHoverBackgroundColor;
                    this.ActualCornerRadius = this.CombineRadius(this.CornerRadius, this.CombineRadius(this.FabCornerRadius, this.DefaultFabCornerRadius));
                    this.ActualBorderWidth = !Double.IsNaN(this.BorderWidth) ? this.BorderWidth : !Double.IsNaN(this.FabBorderWidth) ? this.FabBorderWidth : this.DefaultFabBorderWidth;
                    this.ActualRippleColor = this.RippleColor ?? this.FabRippleColor ?? this.DefaultFabRippleColor;
                    this.ActualFocusBackgroundColor = this.FocusBackgroundColor ?? this.FabFocusBackgroundColor ?? this.DefaultFabFocusBackgroundColor;
                    this.ActualFocusTextColor = this.FocusTextColor ?? this.FabFocusTextColor ?? this.DefaultFabFocusTextColor;
                    this.ActualTextColor = this.TextColor ?? this.FabTextColor ?? this.DefaultFabTextColor;
                    this.ActualHoverTextColor = this.HoverTextColor ?? this.FabHoverTextColor ?? this.DefaultFabHoverTextColor;
                    break;
            }
        }

        private void UpdateActualIconCornerRadius()
        {
            // Uses the same nested combination as the other styles, but the style default is first
            // passed through the density check. This lets the Touch density replace it.
            this.ActualCornerRadius = CombineRadius(this.CornerRadius, this.CombineRadius(this.IconCornerRadius, this.GetResolvedDefaultIconCornerRadius(this.DefaultIconCornerRadius)));
        }

        /// <summary>
        /// Only Touch density changes the result, returning a uniform radius of 16 no matter which
        /// default was passed in. Compact, Cosy, Comfortable and any other density value return the
        /// given default unchanged.
        /// </summary>
        private CornerRadius GetResolvedDefaultIconCornerRadius(CornerRadius defaultIconCornerRadius)
        {
            switch (this.ActualDensity)
            {
                case ControlDisplayDensity.Compact:
                    return defaultIconCornerRadius;
                case ControlDisplayDensity.Cosy:
                    return defaultIconCornerRadius;
                case ControlDisplayDensity.Comfortable:
                    return defaultIconCornerRadius;
                case ControlDisplayDensity.Touch:
                    // Using "nominal" Material theme design size for the Touch
                    return new CornerRadius(16);
                default:
                    return defaultIconCornerRadius;
            }
        }

        /// <summary>
        /// A disabled button raises no Clicked event. Otherwise each click creates a new
        /// ButtonClickEventArgs, and the event fires only if a handler is attached.
        /// </summary>
        internal void OnClicked()
        {
            // The disabled check comes first, so subscribers never see clicks while IsDisabled is
            // true.
            if (this.IsDisabled)
                return;

            if (this.Clicked != null)
                this.Clicked(this, new ButtonClickEventArgs());
        }

        internal void OnMouseDown()
        {
            if (this.IsDisabled)
                return;
        }

        internal void OnMouseUp()
        {
            if (this.IsDisabled)
                return;
        }

        /// <summary>
        /// Clears the focus flag and reapplies the visuals, so the focus background, text color and
        /// elevation give way to the hover or resting ones.
        /// </summary>
        internal void OnBlurred()
        {
            this.IsFocused = false;
            this.UpdateButton();
        }

        /// <summary>
        /// Sets the focus flag before reapplying visuals, because UpdateButton reads it. The focus
        /// look appears only when IsFocusStyleEnabled is also true.
        /// </summary>
        internal void OnFocused()
        {
            this.IsFocused = true;
            this.UpdateButton();
        }

        /// <summary>
        /// Clears the hover flag and restyles, returning to the focus or resting values, whichever
        /// the priority in UpdateButton selects.
        /// </summary>
        internal void OnMouseLeave()
        {
            this.IsHover = false;
            this.UpdateButton();
        }

        /// <summary>
        /// Sets the hover flag and restyles. UpdateButton ignores the flag while DisableHover is
        /// true, and disabled or focused states take precedence over it.
        /// </summary>
        internal void OnMouseEnter()
        {
            this.IsHover = true;
            this.UpdateButton();
        }

        /// <summary>
        /// Only raises the public GotFocus event, with event args that carry no targets. Restyling
        /// for focus happens separately in OnFocused.
        /// </summary>
        internal void OnGotFocus()
        {
            if (this.GotFocus != null)
            {
                this.GotFocus(this, new global::Infragistics.FocusEventArgs());
            }
        }

        /// <summary>
        /// Forwards the two targets into the event args: lostFocusTo becomes Target and fromTarget
        /// becomes FromTarget. Nothing is raised when no handler is attached.
        /// </summary>
        internal void OnLostFocus(object lostFocusTo, object fromTarget)
        {
            if (this.LostFocus != null)
            {
                this.LostFocus(this, new global::Infragistics.FocusEventArgs() { Target = lostFocusTo, FromTarget = fromTarget });
            }
        }

        /// <summary>
        /// Applies the already-resolved Actual* values to the native template element. The
        /// state-dependent choices (elevation, background, text color) use one shared priority
        /// order. Calling it does not re-resolve theme values, so UpdateButtonTheme has to run
        /// first for input-property changes to appear.
        /// </summary>
        private void UpdateButton()
        {
            var templateElement = this.View.Button;
            // Before the template element exists there is nothing to style, so the method returns
            // without applying anything. A later call is needed once the element is present.
            if (templateElement == null)
            {
                return;
            }

            // Radius and border color are applied in every state. Only the elevation, background
            // and label color depend on disabled, focus and hover.
            NativeUI.SetBorderRadius(templateElement, this.ActualCornerRadius);
            NativeUI.SetBorderColor(templateElement, this.ActualBorderColor);

            // A NaN width is skipped, leaving the element's current border width in place. A real
            // width is applied evenly to all four sides as a uniform Thickness.
            if (!Double.IsNaN(this.ActualBorderWidth))
                NativeUI.SetBorderWidth(templateElement, new Thickness(this.ActualBorderWidth));

            // The state priority is disabled, then focused (only with IsFocusStyleEnabled), then
            // hovered (only without DisableHover), then resting. For example, a disabled button
            // under the mouse uses the disabled elevation. A focused, hovered button with
            // IsFocusStyleEnabled false uses the hover elevation.
            if (this.IsDisabled)
                this.View.UpdateShadowElevation(this.ActualDisabledElevation, this.ActualElevationMode);
            else if (this.IsFocused && this.IsFocusStyleEnabled)
                this.View.UpdateShadowElevation(this.ActualFocusElevation, this.ActualElevationMode);
            else if (this.IsHover && !this.DisableHover)
                this.View.UpdateShadowElevation(this.ActualHoverElevation, this.ActualElevationMode);
            else
                this.View.UpdateShadowElevation(this.ActualRestingElevation, this.ActualElevationMode);

            // The background follows the same priority as elevation, so the shadow and fill always
            // reflect the same state.
            if (this.IsDisabled)
                NativeUI.SetBackgroundColor(templateElement, this.ActualDisabledBackgroundColor);
            else if (this.IsFocused && this.IsFocusStyleEnabled)
                NativeUI.SetBackgroundColor(templateElement, this.ActualFocusBackgroundColor);
            else if (this.IsHover && !this.DisableHover)
                NativeUI.SetBackgroundColor(templateElement, this.ActualHoverBackgroundColor);
            else
                NativeUI.SetBackgroundColor(templateElement, this.ActualBackgroundColor);

            // The ripple gets the resolved ripple color plus a second color built from all-zero
            // ARGB components, which has zero alpha and is therefore fully transparent.
            this.View.UpdateRippleColors(this.ActualRippleColor, BrushUtil.FromArgb(0, 0, 0, 0));

            // When TextStyle is null the view's text style is left as it is, not reset.
            if (this.TextStyle != null)
                this.View.UpdateTextStyle(this.TextStyle);

            // The label color uses the same state priority as the background and elevation, so all
            // three change together.
            if (this.IsDisabled)
            {
                // Color and fill are both set to the same value, so anything in the label drawn by
                // fill matches the text color.
                NativeUI.SetColor(this.View.Label, this.ActualDisabledTextColor);
                NativeUI.SetFill(this.View.Label, this.ActualDisabledTextColor);
            }
            else if (this.IsFocused && this.IsFocusStyleEnabled)
            {
                NativeUI.SetColor(this.View.Label, this.ActualFocusTextColor);
                NativeUI.SetFill(this.View.Label, this.ActualFocusTextColor);
            }
            else if (this.IsHover && !this.DisableHover)
            {
                NativeUI.SetColor(this.View.Label, this.ActualHoverTextColor);
                NativeUI.SetFill(this.View.Label, this.ActualHoverTextColor);
            }
            else
            {
                NativeUI.SetColor(this.View.Label, this.ActualTextColor);
                NativeUI.SetFill(this.View.Label, this.ActualTextColor);
            }
        }
    }
    #endregion
}
