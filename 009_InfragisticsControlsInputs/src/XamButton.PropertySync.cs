/*
 * Copies state from the Implementation object onto XamButton's own properties, then raises change
 * notifications for those properties. The single method works in two passes. The first pass writes
 * values: read-only Actual* properties go through SetValue with their property keys, settable ones
 * through SetCurrentValue, and TextStyle is split into the four font properties. The second pass
 * passes the same property names to OnPropertyChanged, after every value for the call has been
 * written. A null or empty name triggers a full refresh of every property followed by one
 * empty-name notification. Any name not listed in the switches is ignored by both passes.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Inputs {
    public partial class XamButton : ContentControl, INotifyPropertyChanged, IWidgetExternalObject {

        /// <summary>
        /// Mirrors one changed Implementation property, or all of them, onto this control. The
        /// argument is the name of an Implementation property, not of a XamButton property,
        /// although the two mostly coincide. The method only reads from Implementation and never
        /// writes back to it. Being internal virtual, a derived class can override it to mirror
        /// extra properties; an override that skips base loses both the value copy and the
        /// notifications.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(String propertyName) {
            // Null and empty names take the same path here. Either one means the caller did not
            // single out a property, so every mirrored value is re-read from Implementation. A
            // whitespace-only name such as " " is not empty, so it goes to the switch, matches no
            // case and changes nothing.
            if (string.IsNullOrEmpty(propertyName)) {
                // The Actual* properties are read-only dependency properties on XamButton. They
                // can only be written through their DependencyPropertyKey, which is why this block
                // calls SetValue with the key instead of SetCurrentValue on the public property.
                // Each line copies the value Implementation reports for that property as it stands
                // at the time of the call.
                this.SetValue(XamButton.ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                this.SetValue(XamButton.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                this.SetValue(XamButton.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                this.SetValue(XamButton.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                this.SetValue(XamButton.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                // ActualDensity sits in the same read-only group as the colour and elevation
                // values, so it too is written through its key and never through a public setter.
                this.SetValue(XamButton.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                this.SetValue(XamButton.ActualDisabledBackgroundColorPropertyKey, this.Implementation.ActualDisabledBackgroundColor);
                this.SetValue(XamButton.ActualDisabledBorderColorPropertyKey, this.Implementation.ActualDisabledBorderColor);
                this.SetValue(XamButton.ActualDisabledElevationPropertyKey, this.Implementation.ActualDisabledElevation);
                this.SetValue(XamButton.ActualDisabledTextColorPropertyKey, this.Implementation.ActualDisabledTextColor);
                // ActualDisableRipple and ActualElevationMode are copied like the colours. The
                // control stores whatever Implementation hands back, with no conversion or range
                // check on this side.
                this.SetValue(XamButton.ActualDisableRipplePropertyKey, this.Implementation.ActualDisableRipple);
                this.SetValue(XamButton.ActualElevationModePropertyKey, this.Implementation.ActualElevationMode);
                this.SetValue(XamButton.ActualFocusBackgroundColorPropertyKey, this.Implementation.ActualFocusBackgroundColor);
                this.SetValue(XamButton.ActualFocusElevationPropertyKey, this.Implementation.ActualFocusElevation);
                this.SetValue(XamButton.ActualFocusTextColorPropertyKey, this.Implementation.ActualFocusTextColor);
                this.SetValue(XamButton.ActualHoverBackgroundColorPropertyKey, this.Implementation.ActualHoverBackgroundColor);
                this.SetValue(XamButton.ActualHoverElevationPropertyKey, this.Implementation.ActualHoverElevation);
                this.SetValue(XamButton.ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                this.SetValue(XamButton.ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                this.SetValue(XamButton.ActualRestingElevationPropertyKey, this.Implementation.ActualRestingElevation);
                this.SetValue(XamButton.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                this.SetValue(XamButton.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                this.SetValue(XamButton.ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                // From here on, the properties are settable by users of the control.
                // SetCurrentValue changes the effective value without replacing the value source.
                // A binding, style setter or local value that an app placed on the property stays
                // attached and can later reassert itself. A plain SetValue here would overwrite
                // such a local value or break a one-way binding each time Implementation changed.
                this.SetCurrentValue(XamButton.BackgroundColorProperty, this.Implementation.BackgroundColor);
                this.SetCurrentValue(XamButton.BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(XamButton.BorderColorProperty, this.Implementation.BorderColor);
                this.SetCurrentValue(XamButton.BorderWidthProperty, this.Implementation.BorderWidth);
                this.SetCurrentValue(XamButton.ContentPaddingBottomProperty, this.Implementation.ContentPaddingBottom);
                this.SetCurrentValue(XamButton.ContentPaddingLeftProperty, this.Implementation.ContentPaddingLeft);
                this.SetCurrentValue(XamButton.ContentPaddingRightProperty, this.Implementation.ContentPaddingRight);
                this.SetCurrentValue(XamButton.ContentPaddingTopProperty, this.Implementation.ContentPaddingTop);
                this.SetCurrentValue(XamButton.CornerRadiusProperty, this.Implementation.CornerRadius);
                // Density is copied as-is. Its read-only twin ActualDensity is refreshed in the
                // first block, so both the requested and the resolved value are current after a
                // full refresh.
                this.SetCurrentValue(XamButton.DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(XamButton.DisabledBackgroundColorProperty, this.Implementation.DisabledBackgroundColor);
                this.SetCurrentValue(XamButton.DisabledBorderColorProperty, this.Implementation.DisabledBorderColor);
                this.SetCurrentValue(XamButton.DisabledElevationProperty, this.Implementation.DisabledElevation);
                this.SetCurrentValue(XamButton.DisabledTextColorProperty, this.Implementation.DisabledTextColor);
                this.SetCurrentValue(XamButton.DisableHoverProperty, this.Implementation.DisableHover);
                this.SetCurrentValue(XamButton.DisablePointerProperty, this.Implementation.DisablePointer);
                this.SetCurrentValue(XamButton.DisableRippleProperty, this.Implementation.DisableRipple);
                this.SetCurrentValue(XamButton.DisableTransitionsProperty, this.Implementation.DisableTransitions);
                // DisplayType is the one value that needs a cast. Implementation exposes it in a
                // different type, and the control's dependency property expects
                // ButtonDisplayStyle. The cast keeps the underlying value unchanged, so the two
                // types must list matching members in the same numeric order, or the control shows
                // a different display type from the one Implementation holds.
                this.SetCurrentValue(XamButton.DisplayTypeProperty, (ButtonDisplayStyle)this.Implementation.DisplayType);
                this.SetCurrentValue(XamButton.ElevationModeProperty, this.Implementation.ElevationMode);
                // The Fab-prefixed group mirrors one full set of per-style settings: background,
                // border colour and width, corner radius, elevations and text colours for the
                // resting, hover, focus and disabled states, plus ripple colour. The Flat, Icon,
                // Outlined and Raised groups below follow the same pattern, so a new per-style
                // property must be added to every group and to both switches.
                this.SetCurrentValue(XamButton.FabBackgroundColorProperty, this.Implementation.FabBackgroundColor);
                this.SetCurrentValue(XamButton.FabBorderColorProperty, this.Implementation.FabBorderColor);
                this.SetCurrentValue(XamButton.FabBorderWidthProperty, this.Implementation.FabBorderWidth);
                this.SetCurrentValue(XamButton.FabCornerRadiusProperty, this.Implementation.FabCornerRadius);
                this.SetCurrentValue(XamButton.FabDisabledBackgroundColorProperty, this.Implementation.FabDisabledBackgroundColor);
                this.SetCurrentValue(XamButton.FabDisabledBorderColorProperty, this.Implementation.FabDisabledBorderColor);
                this.SetCurrentValue(XamButton.FabDisabledElevationProperty, this.Implementation.FabDisabledElevation);
                this.SetCurrentValue(XamButton.FabDisabledTextColorProperty, this.Implementation.FabDisabledTextColor);
                this.SetCurrentValue(XamButton.FabFocusBackgroundColorProperty, this.Implementation.FabFocusBackgroundColor);
                this.SetCurrentValue(XamButton.FabFocusElevationProperty, this.Implementation.FabFocusElevation);
                this.SetCurrentValue(XamButton.FabFocusTextColorProperty, this.Implementation.FabFocusTextColor);
                this.SetCurrentValue(XamButton.FabHoverBackgroundColorProperty, this.Implementation.FabHoverBackgroundColor);
                this.SetCurrentValue(XamButton.FabHoverElevationProperty, this.Implementation.FabHoverElevation);
                this.SetCurrentValue(XamButton.FabHoverTextColorProperty, this.Implementation.FabHoverTextColor);
                this.SetCurrentValue(XamButton.FabRestingElevationProperty, this.Implementation.FabRestingElevation);
                this.SetCurrentValue(XamButton.FabRippleColorProperty, this.Implementation.FabRippleColor);
                this.SetCurrentValue(XamButton.FabTextColorProperty, this.Implementation.FabTextColor);
                // FillAvailableSpace is a plain flag copied straight across. It is not tied to any
                // style prefix.
                this.SetCurrentValue(XamButton.FillAvailableSpaceProperty, this.Implementation.FillAvailableSpace);
                // The Flat group is copied exactly like the Fab group above. Only the prefix
                // differs, and the read-only Actual* values are not split per style.
                this.SetCurrentValue(XamButton.FlatBackgroundColorProperty, this.Implementation.FlatBackgroundColor);
                this.SetCurrentValue(XamButton.FlatBorderColorProperty, this.Implementation.FlatBorderColor);
                this.SetCurrentValue(XamButton.FlatBorderWidthProperty, this.Implementation.FlatBorderWidth);
                this.SetCurrentValue(XamButton.FlatCornerRadiusProperty, this.Implementation.FlatCornerRadius);
                this.SetCurrentValue(XamButton.FlatDisabledBackgroundColorProperty, this.Implementation.FlatDisabledBackgroundColor);
                this.SetCurrentValue(XamButton.FlatDisabledBorderColorProperty, this.Implementation.FlatDisabledBorderColor);
                this.SetCurrentValue(XamButton.FlatDisabledElevationProperty, this.Implementation.FlatDisabledElevation);
                this.SetCurrentValue(XamButton.FlatDisabledTextColorProperty, this.Implementation.FlatDisabledTextColor);
                this.SetCurrentValue(XamButton.FlatFocusBackgroundColorProperty, this.Implementation.FlatFocusBackgroundColor);
                this.SetCurrentValue(XamButton.FlatFocusElevationProperty, this.Implementation.FlatFocusElevation);
                this.SetCurrentValue(XamButton.FlatFocusTextColorProperty, this.Implementation.FlatFocusTextColor);
                this.SetCurrentValue(XamButton.FlatHoverBackgroundColorProperty, this.Implementation.FlatHoverBackgroundColor);
                this.SetCurrentValue(XamButton.FlatHoverElevationProperty, this.Implementation.FlatHoverElevation);
                this.SetCurrentValue(XamButton.FlatHoverTextColorProperty, this.Implementation.FlatHoverTextColor);
                this.SetCurrentValue(XamButton.FlatRestingElevationProperty, this.Implementation.FlatRestingElevation);
                this.SetCurrentValue(XamButton.FlatRippleColorProperty, this.Implementation.FlatRippleColor);
                this.SetCurrentValue(XamButton.FlatTextColorProperty, this.Implementation.FlatTextColor);
                // These unprefixed Focus and Hover values are the shared settings rather than
                // per-style ones. They are separate properties from their Actual* read-only
                // counterparts refreshed in the first block.
                this.SetCurrentValue(XamButton.FocusBackgroundColorProperty, this.Implementation.FocusBackgroundColor);
                this.SetCurrentValue(XamButton.FocusElevationProperty, this.Implementation.FocusElevation);
                this.SetCurrentValue(XamButton.FocusTextColorProperty, this.Implementation.FocusTextColor);
                this.SetCurrentValue(XamButton.HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
                this.SetCurrentValue(XamButton.HoverElevationProperty, this.Implementation.HoverElevation);
                this.SetCurrentValue(XamButton.HoverTextColorProperty, this.Implementation.HoverTextColor);
                // The Icon group follows the same order as the Fab and Flat groups. That keeps the
                // full-refresh block and the single-name switch easy to compare line by line.
                this.SetCurrentValue(XamButton.IconBackgroundColorProperty, this.Implementation.IconBackgroundColor);
                this.SetCurrentValue(XamButton.IconBorderColorProperty, this.Implementation.IconBorderColor);
                this.SetCurrentValue(XamButton.IconBorderWidthProperty, this.Implementation.IconBorderWidth);
                this.SetCurrentValue(XamButton.IconCornerRadiusProperty, this.Implementation.IconCornerRadius);
                this.SetCurrentValue(XamButton.IconDisabledBackgroundColorProperty, this.Implementation.IconDisabledBackgroundColor);
                this.SetCurrentValue(XamButton.IconDisabledBorderColorProperty, this.Implementation.IconDisabledBorderColor);
                this.SetCurrentValue(XamButton.IconDisabledElevationProperty, this.Implementation.IconDisabledElevation);
                this.SetCurrentValue(XamButton.IconDisabledTextColorProperty, this.Implementation.IconDisabledTextColor);
                this.SetCurrentValue(XamButton.IconFocusBackgroundColorProperty, this.Implementation.IconFocusBackgroundColor);
                this.SetCurrentValue(XamButton.IconFocusElevationProperty, this.Implementation.IconFocusElevation);
                this.SetCurrentValue(XamButton.IconFocusTextColorProperty, this.Implementation.IconFocusTextColor);
                this.SetCurrentValue(XamButton.IconHoverBackgroundColorProperty, this.Implementation.IconHoverBackgroundColor);
                this.SetCurrentValue(XamButton.IconHoverElevationProperty, this.Implementation.IconHoverElevation);
                this.SetCurrentValue(XamButton.IconHoverTextColorProperty, this.Implementation.IconHoverTextColor);
                this.SetCurrentValue(XamButton.IconRestingElevationProperty, this.Implementation.IconRestingElevation);
                this.SetCurrentValue(XamButton.IconRippleColorProperty, this.Implementation.IconRippleColor);
                this.SetCurrentValue(XamButton.IconTextColorProperty, this.Implementation.IconTextColor);
                // IsDisabled, IsFocused, IsFocusStyleEnabled and IsHover carry interaction state
                // that Implementation reports. They are written with SetCurrentValue, so a binding
                // on them stays in place and the control's copy follows Implementation.
                this.SetCurrentValue(XamButton.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamButton.IsFocusedProperty, this.Implementation.IsFocused);
                this.SetCurrentValue(XamButton.IsFocusStyleEnabledProperty, this.Implementation.IsFocusStyleEnabled);
                this.SetCurrentValue(XamButton.IsHoverProperty, this.Implementation.IsHover);
                // MinHeight and MinWidth are the layout minimums exposed through XamButton's
                // dependency properties. Writing them here can change the control's measured size,
                // so a full refresh may trigger a new layout pass.
                this.SetCurrentValue(XamButton.MinHeightProperty, this.Implementation.MinHeight);
                this.SetCurrentValue(XamButton.MinWidthProperty, this.Implementation.MinWidth);
                // The Outlined group, the same per-style layout as Fab, Flat and Icon.
                this.SetCurrentValue(XamButton.OutlinedBackgroundColorProperty, this.Implementation.OutlinedBackgroundColor);
                this.SetCurrentValue(XamButton.OutlinedBorderColorProperty, this.Implementation.OutlinedBorderColor);
                this.SetCurrentValue(XamButton.OutlinedBorderWidthProperty, this.Implementation.OutlinedBorderWidth);
                this.SetCurrentValue(XamButton.OutlinedCornerRadiusProperty, this.Implementation.OutlinedCornerRadius);
                this.SetCurrentValue(XamButton.OutlinedDisabledBackgroundColorProperty, this.Implementation.OutlinedDisabledBackgroundColor);
                this.SetCurrentValue(XamButton.OutlinedDisabledBorderColorProperty, this.Implementation.OutlinedDisabledBorderColor);
                this.SetCurrentValue(XamButton.OutlinedDisabledElevationProperty, this.Implementation.OutlinedDisabledElevation);
                this.SetCurrentValue(XamButton.OutlinedDisabledTextColorProperty, this.Implementation.OutlinedDisabledTextColor);
                this.SetCurrentValue(XamButton.OutlinedFocusBackgroundColorProperty, this.Implementation.OutlinedFocusBackgroundColor);
                this.SetCurrentValue(XamButton.OutlinedFocusElevationProperty, this.Implementation.OutlinedFocusElevation);
                this.SetCurrentValue(XamButton.OutlinedFocusTextColorProperty, this.Implementation.OutlinedFocusTextColor);
                this.SetCurrentValue(XamButton.OutlinedHoverBackgroundColorProperty, this.Implementation.OutlinedHoverBackgroundColor);
                this.SetCurrentValue(XamButton.OutlinedHoverElevationProperty, this.Implementation.OutlinedHoverElevation);
                this.SetCurrentValue(XamButton.OutlinedHoverTextColorProperty, this.Implementation.OutlinedHoverTextColor);
                this.SetCurrentValue(XamButton.OutlinedRestingElevationProperty, this.Implementation.OutlinedRestingElevation);
                this.SetCurrentValue(XamButton.OutlinedRippleColorProperty, this.Implementation.OutlinedRippleColor);
                this.SetCurrentValue(XamButton.OutlinedTextColorProperty, this.Implementation.OutlinedTextColor);
                // The Raised group, the last of the per-style groups, again in the same member
                // order.
                this.SetCurrentValue(XamButton.RaisedBackgroundColorProperty, this.Implementation.RaisedBackgroundColor);
                this.SetCurrentValue(XamButton.RaisedBorderColorProperty, this.Implementation.RaisedBorderColor);
                this.SetCurrentValue(XamButton.RaisedBorderWidthProperty, this.Implementation.RaisedBorderWidth);
                this.SetCurrentValue(XamButton.RaisedCornerRadiusProperty, this.Implementation.RaisedCornerRadius);
                this.SetCurrentValue(XamButton.RaisedDisabledBackgroundColorProperty, this.Implementation.RaisedDisabledBackgroundColor);
                this.SetCurrentValue(XamButton.RaisedDisabledBorderColorProperty, this.Implementation.RaisedDisabledBorderColor);
                this.SetCurrentValue(XamButton.RaisedDisabledElevationProperty, this.Implementation.RaisedDisabledElevation);
                this.SetCurrentValue(XamButton.RaisedDisabledTextColorProperty, this.Implementation.RaisedDisabledTextColor);
                this.SetCurrentValue(XamButton.RaisedFocusBackgroundColorProperty, this.Implementation.RaisedFocusBackgroundColor);
                this.SetCurrentValue(XamButton.RaisedFocusElevationProperty, this.Implementation.RaisedFocusElevation);
                this.SetCurrentValue(XamButton.RaisedFocusTextColorProperty, this.Implementation.RaisedFocusTextColor);
                this.SetCurrentValue(XamButton.RaisedHoverBackgroundColorProperty, this.Implementation.RaisedHoverBackgroundColor);
                this.SetCurrentValue(XamButton.RaisedHoverElevationProperty, this.Implementation.RaisedHoverElevation);
                this.SetCurrentValue(XamButton.RaisedHoverTextColorProperty, this.Implementation.RaisedHoverTextColor);
                this.SetCurrentValue(XamButton.RaisedRestingElevationProperty, this.Implementation.RaisedRestingElevation);
                this.SetCurrentValue(XamButton.RaisedRippleColorProperty, this.Implementation.RaisedRippleColor);
                this.SetCurrentValue(XamButton.RaisedTextColorProperty, this.Implementation.RaisedTextColor);
                // RestingElevation, RippleColor and TextColor close the unprefixed settings. Each
                // has an Actual* counterpart refreshed in the first block.
                this.SetCurrentValue(XamButton.RestingElevationProperty, this.Implementation.RestingElevation);
                this.SetCurrentValue(XamButton.RippleColorProperty, this.Implementation.RippleColor);
                this.SetCurrentValue(XamButton.TextColorProperty, this.Implementation.TextColor);
                // TextStyle has no single matching property on the control. Instead it is fanned
                // out to the four WPF font properties. Each FontUtil call receives the TextStyle
                // together with a second, per-property value: the family name Verdana, the size 13
                // as a double, FontWeights.Normal and FontStyles.Normal. How the returned value is
                // chosen from those two arguments is decided inside FontUtil.
                this.SetCurrentValue(XamButton.FontFamilyProperty, Infragistics.FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                // The size argument is written as 13d because FontSizeProperty holds a double. An
                // int literal would not match the parameter type that FontUtil expects here.
                this.SetCurrentValue(XamButton.FontSizeProperty, Infragistics.FontUtil.GetFontSize(this.Implementation.TextStyle, 13d));
                // FontWeights.Normal and FontStyles.Normal are the standard WPF typography
                // constants, passed with the same TextStyle as the family and size calls.
                this.SetCurrentValue(XamButton.FontWeightProperty, Infragistics.FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                // This is the last write of a full refresh. No notification has been raised yet at
                // this point, so any listener that runs in the later pass sees every value already
                // updated.
                this.SetCurrentValue(XamButton.FontStyleProperty, Infragistics.FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
            }
            else {
                 // A single name updates only the matching property. The comparison is a C# string
                 // switch, which is exact and case-sensitive. For example "textColor" or
                 // "TextColor " matches no case, so nothing is written, and the second switch
                 // ignores it as well. There is no default branch, so unknown names are dropped
                 // without an error.
                 switch (propertyName) {
                // The Actual* cases repeat the first block one property at a time, again through
                // SetValue with the read-only key. Example: for "ActualRippleColor", only
                // ActualRippleColorPropertyKey is written, and then the second switch raises
                // "ActualRippleColor".
                case "ActualAmbientShadowColor":
                    this.SetValue(XamButton.ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                    break;
                case "ActualBackgroundColor":
                    this.SetValue(XamButton.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                    break;
                case "ActualBorderColor":
                    this.SetValue(XamButton.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                    break;
                case "ActualBorderWidth":
                    this.SetValue(XamButton.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                    break;
                case "ActualCornerRadius":
                    this.SetValue(XamButton.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                    break;
                case "ActualDensity":
                    this.SetValue(XamButton.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                    break;
                case "ActualDisabledBackgroundColor":
                    this.SetValue(XamButton.ActualDisabledBackgroundColorPropertyKey, this.Implementation.ActualDisabledBackgroundColor);
                    break;
                case "ActualDisabledBorderColor":
                    this.SetValue(XamButton.ActualDisabledBorderColorPropertyKey, this.Implementation.ActualDisabledBorderColor);
                    break;
                case "ActualDisabledElevation":
                    this.SetValue(XamButton.ActualDisabledElevationPropertyKey, this.Implementation.ActualDisabledElevation);
                    break;
                case "ActualDisabledTextColor":
                    this.SetValue(XamButton.ActualDisabledTextColorPropertyKey, this.Implementation.ActualDisabledTextColor);
                    break;
                // ActualDisableRipple is a separate case from DisableRipple further down. A change
                // to one name does not refresh the other, so Implementation must report each name
                // it changes.
                case "ActualDisableRipple":
                    this.SetValue(XamButton.ActualDisableRipplePropertyKey, this.Implementation.ActualDisableRipple);
                    break;
                case "ActualElevationMode":
                    this.SetValue(XamButton.ActualElevationModePropertyKey, this.Implementation.ActualElevationMode);
                    break;
                case "ActualFocusBackgroundColor":
                    this.SetValue(XamButton.ActualFocusBackgroundColorPropertyKey, this.Implementation.ActualFocusBackgroundColor);
                    break;
                case "ActualFocusElevation":
                    this.SetValue(XamButton.ActualFocusElevationPropertyKey, this.Implementation.ActualFocusElevation);
                    break;
                case "ActualFocusTextColor":
                    this.SetValue(XamButton.ActualFocusTextColorPropertyKey, this.Implementation.ActualFocusTextColor);
                    break;
                case "ActualHoverBackgroundColor":
                    this.SetValue(XamButton.ActualHoverBackgroundColorPropertyKey, this.Implementation.ActualHoverBackgroundColor);
                    break;
                case "ActualHoverElevation":
                    this.SetValue(XamButton.ActualHoverElevationPropertyKey, this.Implementation.ActualHoverElevation);
                    break;
                case "ActualHoverTextColor":
                    this.SetValue(XamButton.ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                    break;
                case "ActualPenumbraShadowColor":
                    this.SetValue(XamButton.ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                    break;
                case "ActualRestingElevation":
                    this.SetValue(XamButton.ActualRestingElevationPropertyKey, this.Implementation.ActualRestingElevation);
                    break;
                case "ActualRippleColor":
                    this.SetValue(XamButton.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                    break;
                case "ActualTextColor":
                    this.SetValue(XamButton.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                    break;
                // After this case the cases move from read-only keys to SetCurrentValue, matching
                // the split in the full-refresh block.
                case "ActualUmbraShadowColor":
                    this.SetValue(XamButton.ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                    break;
                // From here each case uses SetCurrentValue, for the same reason as in the full
                // refresh: bindings and local values the app set stay attached.
                case "BackgroundColor":
                    this.SetCurrentValue(XamButton.BackgroundColorProperty, this.Implementation.BackgroundColor);
                    break;
                case "BaseTheme":
                    this.SetCurrentValue(XamButton.BaseThemeProperty, this.Implementation.BaseTheme);
                    break;
                case "BorderColor":
                    this.SetCurrentValue(XamButton.BorderColorProperty, this.Implementation.BorderColor);
                    break;
                case "BorderWidth":
                    this.SetCurrentValue(XamButton.BorderWidthProperty, this.Implementation.BorderWidth);
                    break;
                case "ContentPaddingBottom":
                    this.SetCurrentValue(XamButton.ContentPaddingBottomProperty, this.Implementation.ContentPaddingBottom);
                    break;
                case "ContentPaddingLeft":
                    this.SetCurrentValue(XamButton.ContentPaddingLeftProperty, this.Implementation.ContentPaddingLeft);
                    break;
                case "ContentPaddingRight":
                    this.SetCurrentValue(XamButton.ContentPaddingRightProperty, this.Implementation.ContentPaddingRight);
                    break;
                case "ContentPaddingTop":
                    this.SetCurrentValue(XamButton.ContentPaddingTopProperty, this.Implementation.ContentPaddingTop);
                    break;
                case "CornerRadius":
                    this.SetCurrentValue(XamButton.CornerRadiusProperty, this.Implementation.CornerRadius);
                    break;
                case "Density":
                    this.SetCurrentValue(XamButton.DensityProperty, this.Implementation.Density);
                    break;
                case "DisabledBackgroundColor":
                    this.SetCurrentValue(XamButton.DisabledBackgroundColorProperty, this.Implementation.DisabledBackgroundColor);
                    break;
                case "DisabledBorderColor":
                    this.SetCurrentValue(XamButton.DisabledBorderColorProperty, this.Implementation.DisabledBorderColor);
                    break;
                case "DisabledElevation":
                    this.SetCurrentValue(XamButton.DisabledElevationProperty, this.Implementation.DisabledElevation);
                    break;
                case "DisabledTextColor":
                    this.SetCurrentValue(XamButton.DisabledTextColorProperty, this.Implementation.DisabledTextColor);
                    break;
                case "DisableHover":
                    this.SetCurrentValue(XamButton.DisableHoverProperty, this.Implementation.DisableHover);
                    break;
                case "DisablePointer":
                    this.SetCurrentValue(XamButton.DisablePointerProperty, this.Implementation.DisablePointer);
                    break;
                case "DisableRipple":
                    this.SetCurrentValue(XamButton.DisableRippleProperty, this.Implementation.DisableRipple);
                    break;
                case "DisableTransitions":
                    this.SetCurrentValue(XamButton.DisableTransitionsProperty, this.Implementation.DisableTransitions);
                    break;
                // The single-name path applies the same ButtonDisplayStyle cast as the full
                // refresh. The two paths must be changed together if the Implementation type of
                // DisplayType changes.
                case "DisplayType":
                    this.SetCurrentValue(XamButton.DisplayTypeProperty, (ButtonDisplayStyle)this.Implementation.DisplayType);
                    break;
                case "ElevationMode":
                    this.SetCurrentValue(XamButton.ElevationModeProperty, this.Implementation.ElevationMode);
                    break;
                // Fab cases, one per property, in the same order as the full-refresh block.
                case "FabBackgroundColor":
                    this.SetCurrentValue(XamButton.FabBackgroundColorProperty, this.Implementation.FabBackgroundColor);
                    break;
                case "FabBorderColor":
                    this.SetCurrentValue(XamButton.FabBorderColorProperty, this.Implementation.FabBorderColor);
                    break;
                case "FabBorderWidth":
                    this.SetCurrentValue(XamButton.FabBorderWidthProperty, this.Implementation.FabBorderWidth);
                    break;
                case "FabCornerRadius":
                    this.SetCurrentValue(XamButton.FabCornerRadiusProperty, this.Implementation.FabCornerRadius);
                    break;
                case "FabDisabledBackgroundColor":
                    this.SetCurrentValue(XamButton.FabDisabledBackgroundColorProperty, this.Implementation.FabDisabledBackgroundColor);
                    break;
                case "FabDisabledBorderColor":
                    this.SetCurrentValue(XamButton.FabDisabledBorderColorProperty, this.Implementation.FabDisabledBorderColor);
                    break;
                case "FabDisabledElevation":
                    this.SetCurrentValue(XamButton.FabDisabledElevationProperty, this.Implementation.FabDisabledElevation);
                    break;
                case "FabDisabledTextColor":
                    this.SetCurrentValue(XamButton.FabDisabledTextColorProperty, this.Implementation.FabDisabledTextColor);
                    break;
                case "FabFocusBackgroundColor":
                    this.SetCurrentValue(XamButton.FabFocusBackgroundColorProperty, this.Implementation.FabFocusBackgroundColor);
                    break;
                case "FabFocusElevation":
                    this.SetCurrentValue(XamButton.FabFocusElevationProperty, this.Implementation.FabFocusElevation);
                    break;
                case "FabFocusTextColor":
                    this.SetCurrentValue(XamButton.FabFocusTextColorProperty, this.Implementation.FabFocusTextColor);
                    break;
                case "FabHoverBackgroundColor":
                    this.SetCurrentValue(XamButton.FabHoverBackgroundColorProperty, this.Implementation.FabHoverBackgroundColor);
                    break;
                case "FabHoverElevation":
                    this.SetCurrentValue(XamButton.FabHoverElevationProperty, this.Implementation.FabHoverElevation);
                    break;
                case "FabHoverTextColor":
                    this.SetCurrentValue(XamButton.FabHoverTextColorProperty, this.Implementation.FabHoverTextColor);
                    break;
                case "FabRestingElevation":
                    this.SetCurrentValue(XamButton.FabRestingElevationProperty, this.Implementation.FabRestingElevation);
                    break;
                case "FabRippleColor":
                    this.SetCurrentValue(XamButton.FabRippleColorProperty, this.Implementation.FabRippleColor);
                    break;
                case "FabTextColor":
                    this.SetCurrentValue(XamButton.FabTextColorProperty, this.Implementation.FabTextColor);
                    break;
                // FillAvailableSpace is handled on its own, between the Fab and Flat cases.
                // Alphabetical order is kept across the whole switch.
                case "FillAvailableSpace":
                    this.SetCurrentValue(XamButton.FillAvailableSpaceProperty, this.Implementation.FillAvailableSpace);
                    break;
                // Flat cases follow the same per-property pattern.
                case "FlatBackgroundColor":
                    this.SetCurrentValue(XamButton.FlatBackgroundColorProperty, this.Implementation.FlatBackgroundColor);
                    break;
                case "FlatBorderColor":
                    this.SetCurrentValue(XamButton.FlatBorderColorProperty, this.Implementation.FlatBorderColor);
                    break;
                case "FlatBorderWidth":
                    this.SetCurrentValue(XamButton.FlatBorderWidthProperty, this.Implementation.FlatBorderWidth);
                    break;
                case "FlatCornerRadius":
                    this.SetCurrentValue(XamButton.FlatCornerRadiusProperty, this.Implementation.FlatCornerRadius);
                    break;
                case "FlatDisabledBackgroundColor":
                    this.SetCurrentValue(XamButton.FlatDisabledBackgroundColorProperty, this.Implementation.FlatDisabledBackgroundColor);
                    break;
                case "FlatDisabledBorderColor":
                    this.SetCurrentValue(XamButton.FlatDisabledBorderColorProperty, this.Implementation.FlatDisabledBorderColor);
                    break;
                case "FlatDisabledElevation":
                    this.SetCurrentValue(XamButton.FlatDisabledElevationProperty, this.Implementation.FlatDisabledElevation);
                    break;
                case "FlatDisabledTextColor":
                    this.SetCurrentValue(XamButton.FlatDisabledTextColorProperty, this.Implementation.FlatDisabledTextColor);
                    break;
                case "FlatFocusBackgroundColor":
                    this.SetCurrentValue(XamButton.FlatFocusBackgroundColorProperty, this.Implementation.FlatFocusBackgroundColor);
                    break;
                case "FlatFocusElevation":
                    this.SetCurrentValue(XamButton.FlatFocusElevationProperty, this.Implementation.FlatFocusElevation);
                    break;
                case "FlatFocusTextColor":
                    this.SetCurrentValue(XamButton.FlatFocusTextColorProperty, this.Implementation.FlatFocusTextColor);
                    break;
                case "FlatHoverBackgroundColor":
                    this.SetCurrentValue(XamButton.FlatHoverBackgroundColorProperty, this.Implementation.FlatHoverBackgroundColor);
                    break;
                case "FlatHoverElevation":
                    this.SetCurrentValue(XamButton.FlatHoverElevationProperty, this.Implementation.FlatHoverElevation);
                    break;
                case "FlatHoverTextColor":
                    this.SetCurrentValue(XamButton.FlatHoverTextColorProperty, this.Implementation.FlatHoverTextColor);
                    break;
                case "FlatRestingElevation":
                    this.SetCurrentValue(XamButton.FlatRestingElevationProperty, this.Implementation.FlatRestingElevation);
                    break;
                case "FlatRippleColor":
                    this.SetCurrentValue(XamButton.FlatRippleColorProperty, this.Implementation.FlatRippleColor);
                    break;
                case "FlatTextColor":
                    this.SetCurrentValue(XamButton.FlatTextColorProperty, this.Implementation.FlatTextColor);
                    break;
                // The unprefixed Focus and Hover cases sit in alphabetical order between the Flat
                // and Icon groups.
                case "FocusBackgroundColor":
                    this.SetCurrentValue(XamButton.FocusBackgroundColorProperty, this.Implementation.FocusBackgroundColor);
                    break;
                case "FocusElevation":
                    this.SetCurrentValue(XamButton.FocusElevationProperty, this.Implementation.FocusElevation);
                    break;
                case "FocusTextColor":
                    this.SetCurrentValue(XamButton.FocusTextColorProperty, this.Implementation.FocusTextColor);
                    break;
                case "HoverBackgroundColor":
                    this.SetCurrentValue(XamButton.HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
                    break;
                case "HoverElevation":
                    this.SetCurrentValue(XamButton.HoverElevationProperty, this.Implementation.HoverElevation);
                    break;
                case "HoverTextColor":
                    this.SetCurrentValue(XamButton.HoverTextColorProperty, this.Implementation.HoverTextColor);
                    break;
                // Icon cases follow the same per-property pattern.
                case "IconBackgroundColor":
                    this.SetCurrentValue(XamButton.IconBackgroundColorProperty, this.Implementation.IconBackgroundColor);
                    break;
                case "IconBorderColor":
                    this.SetCurrentValue(XamButton.IconBorderColorProperty, this.Implementation.IconBorderColor);
                    break;
                case "IconBorderWidth":
                    this.SetCurrentValue(XamButton.IconBorderWidthProperty, this.Implementation.IconBorderWidth);
                    break;
                case "IconCornerRadius":
                    this.SetCurrentValue(XamButton.IconCornerRadiusProperty, this.Implementation.IconCornerRadius);
                    break;
                case "IconDisabledBackgroundColor":
                    this.SetCurrentValue(XamButton.IconDisabledBackgroundColorProperty, this.Implementation.IconDisabledBackgroundColor);
                    break;
                case "IconDisabledBorderColor":
                    this.SetCurrentValue(XamButton.IconDisabledBorderColorProperty, this.Implementation.IconDisabledBorderColor);
                    break;
                case "IconDisabledElevation":
                    this.SetCurrentValue(XamButton.IconDisabledElevationProperty, this.Implementation.IconDisabledElevation);
                    break;
                case "IconDisabledTextColor":
                    this.SetCurrentValue(XamButton.IconDisabledTextColorProperty, this.Implementation.IconDisabledTextColor);
                    break;
                case "IconFocusBackgroundColor":
                    this.SetCurrentValue(XamButton.IconFocusBackgroundColorProperty, this.Implementation.IconFocusBackgroundColor);
                    break;
                case "IconFocusElevation":
                    this.SetCurrentValue(XamButton.IconFocusElevationProperty, this.Implementation.IconFocusElevation);
                    break;
                case "IconFocusTextColor":
                    this.SetCurrentValue(XamButton.IconFocusTextColorProperty, this.Implementation.IconFocusTextColor);
                    break;
                case "IconHoverBackgroundColor":
                    this.SetCurrentValue(XamButton.IconHoverBackgroundColorProperty, this.Implementation.IconHoverBackgroundColor);
                    break;
                case "IconHoverElevation":
                    this.SetCurrentValue(XamButton.IconHoverElevationProperty, this.Implementation.IconHoverElevation);
                    break;
                case "IconHoverTextColor":
                    this.SetCurrentValue(XamButton.IconHoverTextColorProperty, this.Implementation.IconHoverTextColor);
                    break;
                case "IconRestingElevation":
                    this.SetCurrentValue(XamButton.IconRestingElevationProperty, this.Implementation.IconRestingElevation);
                    break;
                case "IconRippleColor":
                    this.SetCurrentValue(XamButton.IconRippleColorProperty, this.Implementation.IconRippleColor);
                    break;
                case "IconTextColor":
                    this.SetCurrentValue(XamButton.IconTextColorProperty, this.Implementation.IconTextColor);
                    break;
                // Example: Implementation reports "IsHover". This case copies IsHover onto the
                // control, and the second switch then raises "IsHover". Other hover-related values
                // such as ActualHoverBackgroundColor are refreshed only if Implementation reports
                // their names as well.
                case "IsDisabled":
                    this.SetCurrentValue(XamButton.IsDisabledProperty, this.Implementation.IsDisabled);
                    break;
                case "IsFocused":
                    this.SetCurrentValue(XamButton.IsFocusedProperty, this.Implementation.IsFocused);
                    break;
                case "IsFocusStyleEnabled":
                    this.SetCurrentValue(XamButton.IsFocusStyleEnabledProperty, this.Implementation.IsFocusStyleEnabled);
                    break;
                case "IsHover":
                    this.SetCurrentValue(XamButton.IsHoverProperty, this.Implementation.IsHover);
                    break;
                // MinHeight and MinWidth are copied one at a time, so a change to one does not
                // refresh the other.
                case "MinHeight":
                    this.SetCurrentValue(XamButton.MinHeightProperty, this.Implementation.MinHeight);
                    break;
                case "MinWidth":
                    this.SetCurrentValue(XamButton.MinWidthProperty, this.Implementation.MinWidth);
                    break;
                // Outlined cases follow the same per-property pattern.
                case "OutlinedBackgroundColor":
                    this.SetCurrentValue(XamButton.OutlinedBackgroundColorProperty, this.Implementation.OutlinedBackgroundColor);
                    break;
                case "OutlinedBorderColor":
                    this.SetCurrentValue(XamButton.OutlinedBorderColorProperty, this.Implementation.OutlinedBorderColor);
                    break;
                case "OutlinedBorderWidth":
                    this.SetCurrentValue(XamButton.OutlinedBorderWidthProperty, this.Implementation.OutlinedBorderWidth);
                    break;
                case "OutlinedCornerRadius":
                    this.SetCurrentValue(XamButton.OutlinedCornerRadiusProperty, this.Implementation.OutlinedCornerRadius);
                    break;
                case "OutlinedDisabledBackgroundColor":
                    this.SetCurrentValue(XamButton.OutlinedDisabledBackgroundColorProperty, this.Implementation.OutlinedDisabledBackgroundColor);
                    break;
                case "OutlinedDisabledBorderColor":
                    this.SetCurrentValue(XamButton.OutlinedDisabledBorderColorProperty, this.Implementation.OutlinedDisabledBorderColor);
                    break;
                case "OutlinedDisabledElevation":
                    this.SetCurrentValue(XamButton.OutlinedDisabledElevationProperty, this.Implementation.OutlinedDisabledElevation);
                    break;
                case "OutlinedDisabledTextColor":
                    this.SetCurrentValue(XamButton.OutlinedDisabledTextColorProperty, this.Implementation.OutlinedDisabledTextColor);
                    break;
                case "OutlinedFocusBackgroundColor":
                    this.SetCurrentValue(XamButton.OutlinedFocusBackgroundColorProperty, this.Implementation.OutlinedFocusBackgroundColor);
                    break;
                case "OutlinedFocusElevation":
                    this.SetCurrentValue(XamButton.OutlinedFocusElevationProperty, this.Implementation.OutlinedFocusElevation);
                    break;
                case "OutlinedFocusTextColor":
                    this.SetCurrentValue(XamButton.OutlinedFocusTextColorProperty, this.Implementation.OutlinedFocusTextColor);
                    break;
                case "OutlinedHoverBackgroundColor":
                    this.SetCurrentValue(XamButton.OutlinedHoverBackgroundColorProperty, this.Implementation.OutlinedHoverBackgroundColor);
                    break;
                case "OutlinedHoverElevation":
                    this.SetCurrentValue(XamButton.OutlinedHoverElevationProperty, this.Implementation.OutlinedHoverElevation);
                    break;
                case "OutlinedHoverTextColor":
                    this.SetCurrentValue(XamButton.OutlinedHoverTextColorProperty, this.Implementation.OutlinedHoverTextColor);
                    break;
                case "OutlinedRestingElevation":
                    this.SetCurrentValue(XamButton.OutlinedRestingElevationProperty, this.Implementation.OutlinedRestingElevation);
                    break;
                case "OutlinedRippleColor":
                    this.SetCurrentValue(XamButton.OutlinedRippleColorProperty, this.Implementation.OutlinedRippleColor);
                    break;
                case "OutlinedTextColor":
                    this.SetCurrentValue(XamButton.OutlinedTextColorProperty, this.Implementation.OutlinedTextColor);
                    break;
                // Raised cases follow the same per-property pattern.
                case "RaisedBackgroundColor":
                    this.SetCurrentValue(XamButton.RaisedBackgroundColorProperty, this.Implementation.RaisedBackgroundColor);
                    break;
                case "RaisedBorderColor":
                    this.SetCurrentValue(XamButton.RaisedBorderColorProperty, this.Implementation.RaisedBorderColor);
                    break;
                case "RaisedBorderWidth":
                    this.SetCurrentValue(XamButton.RaisedBorderWidthProperty, this.Implementation.RaisedBorderWidth);
                    break;
                case "RaisedCornerRadius":
                    this.SetCurrentValue(XamButton.RaisedCornerRadiusProperty, this.Implementation.RaisedCornerRadius);
                    break;
                case "RaisedDisabledBackgroundColor":
                    this.SetCurrentValue(XamButton.RaisedDisabledBackgroundColorProperty, this.Implementation.RaisedDisabledBackgroundColor);
                    break;
                case "RaisedDisabledBorderColor":
                    this.SetCurrentValue(XamButton.RaisedDisabledBorderColorProperty, this.Implementation.RaisedDisabledBorderColor);
                    break;
                case "RaisedDisabledElevation":
                    this.SetCurrentValue(XamButton.RaisedDisabledElevationProperty, this.Implementation.RaisedDisabledElevation);
                    break;
                case "RaisedDisabledTextColor":
                    this.SetCurrentValue(XamButton.RaisedDisabledTextColorProperty, this.Implementation.RaisedDisabledTextColor);
                    break;
                case "RaisedFocusBackgroundColor":
                    this.SetCurrentValue(XamButton.RaisedFocusBackgroundColorProperty, this.Implementation.RaisedFocusBackgroundColor);
                    break;
                case "RaisedFocusElevation":
                    this.SetCurrentValue(XamButton.RaisedFocusElevationProperty, this.Implementation.RaisedFocusElevation);
                    break;
                case "RaisedFocusTextColor":
                    this.SetCurrentValue(XamButton.RaisedFocusTextColorProperty, this.Implementation.RaisedFocusTextColor);
                    break;
                case "RaisedHoverBackgroundColor":
                    this.SetCurrentValue(XamButton.RaisedHoverBackgroundColorProperty, this.Implementation.RaisedHoverBackgroundColor);
                    break;
                case "RaisedHoverElevation":
                    this.SetCurrentValue(XamButton.RaisedHoverElevationProperty, this.Implementation.RaisedHoverElevation);
                    break;
                case "RaisedHoverTextColor":
                    this.SetCurrentValue(XamButton.RaisedHoverTextColorProperty, this.Implementation.RaisedHoverTextColor);
                    break;
                case "RaisedRestingElevation":
                    this.SetCurrentValue(XamButton.RaisedRestingElevationProperty, this.Implementation.RaisedRestingElevation);
                    break;
                case "RaisedRippleColor":
                    this.SetCurrentValue(XamButton.RaisedRippleColorProperty, this.Implementation.RaisedRippleColor);
                    break;
                case "RaisedTextColor":
                    this.SetCurrentValue(XamButton.RaisedTextColorProperty, this.Implementation.RaisedTextColor);
                    break;
                // RestingElevation, RippleColor and TextColor are the last one-to-one cases before
                // the TextStyle fan-out.
                case "RestingElevation":
                    this.SetCurrentValue(XamButton.RestingElevationProperty, this.Implementation.RestingElevation);
                    break;
                case "RippleColor":
                    this.SetCurrentValue(XamButton.RippleColorProperty, this.Implementation.RippleColor);
                    break;
                case "TextColor":
                    this.SetCurrentValue(XamButton.TextColorProperty, this.Implementation.TextColor);
                    break;
                // "TextStyle" is the one name that updates several control properties. All four
                // font values are recomputed even if only one part of the text style changed,
                // because the case cannot tell which part differs.
                case "TextStyle":
                    // Same FontUtil calls and second arguments as in the full refresh, so both
                    // paths produce the same font values for the same TextStyle.
                    this.SetCurrentValue(XamButton.FontFamilyProperty, Infragistics.FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                    this.SetCurrentValue(XamButton.FontSizeProperty, Infragistics.FontUtil.GetFontSize(this.Implementation.TextStyle, 13d));
                    this.SetCurrentValue(XamButton.FontWeightProperty, Infragistics.FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                    this.SetCurrentValue(XamButton.FontStyleProperty, Infragistics.FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                    // Only after this break does control move on to notification. Values for this
                    // call are written before any name is raised.
                    break;
                } // switch

            } // if-then-else

            // The notification pass checks the name again instead of folding notifications into
            // the first switch. Keeping the passes separate lets every write finish first, so a
            // handler that reads several properties does not see a mix of old and new values.
            if (string.IsNullOrEmpty(propertyName)) {
                // A full refresh raises a single empty name rather than one event per property. An
                // empty name is passed even when the incoming name was null. Under the
                // INotifyPropertyChanged convention, listeners treat an empty name as a sign that
                // all properties may have changed.
                this.OnPropertyChanged("");
            }
            else {
            // This list must stay in step with the first switch. A name added there but not here
            // updates the value silently, without notifying listeners of INotifyPropertyChanged. A
            // name added here but not there raises a change for a value that was never copied.
            switch (propertyName) {
            // All these cases share one body and forward the incoming name unchanged. This works
            // only because each control property has exactly the same name as the Implementation
            // property it mirrors.
            case "ActualAmbientShadowColor":
            case "ActualBackgroundColor":
            case "ActualBorderColor":
            case "ActualBorderWidth":
            case "ActualCornerRadius":
            case "ActualDensity":
            case "ActualDisabledBackgroundColor":
            case "ActualDisabledBorderColor":
            case "ActualDisabledElevation":
            case "ActualDisabledTextColor":
            case "ActualDisableRipple":
            case "ActualElevationMode":
            case "ActualFocusBackgroundColor":
            case "ActualFocusElevation":
            case "ActualFocusTextColor":
            case "ActualHoverBackgroundColor":
            case "ActualHoverElevation":
            case "ActualHoverTextColor":
            case "ActualPenumbraShadowColor":
            case "ActualRestingElevation":
            case "ActualRippleColor":
            case "ActualTextColor":
            // The Actual* names are forwarded like any other, even though those properties are
            // read-only on the control.
            case "ActualUmbraShadowColor":
            // The settable properties follow. Their names also pass through unchanged, since each
            // one matches the Implementation name it mirrors.
            case "BackgroundColor":
            case "BaseTheme":
            case "BorderColor":
            case "BorderWidth":
            case "ContentPaddingBottom":
            case "ContentPaddingLeft":
            case "ContentPaddingRight":
            case "ContentPaddingTop":
            case "CornerRadius":
            case "Density":
            case "DisabledBackgroundColor":
            case "DisabledBorderColor":
            case "DisabledElevation":
            case "DisabledTextColor":
            case "DisableHover":
            case "DisablePointer":
            case "DisableRipple":
            case "DisableTransitions":
            case "DisplayType":
            case "ElevationMode":
            case "FabBackgroundColor":
            case "FabBorderColor":
            case "FabBorderWidth":
            case "FabCornerRadius":
            case "FabDisabledBackgroundColor":
            case "FabDisabledBorderColor":
            case "FabDisabledElevation":
            case "FabDisabledTextColor":
            case "FabFocusBackgroundColor":
            case "FabFocusElevation":
            case "FabFocusTextColor":
            case "FabHoverBackgroundColor":
            case "FabHoverElevation":
            case "FabHoverTextColor":
            case "FabRestingElevation":
            case "FabRippleColor":
            case "FabTextColor":
            case "FillAvailableSpace":
            case "FlatBackgroundColor":
            case "FlatBorderColor":
            case "FlatBorderWidth":
            case "FlatCornerRadius":
            case "FlatDisabledBackgroundColor":
            case "FlatDisabledBorderColor":
            case "FlatDisabledElevation":
            case "FlatDisabledTextColor":
            case "FlatFocusBackgroundColor":
            case "FlatFocusElevation":
            case "FlatFocusTextColor":
            case "FlatHoverBackgroundColor":
            case "FlatHoverElevation":
            case "FlatHoverTextColor":
            case "FlatRestingElevation":
            case "FlatRippleColor":
            case "FlatTextColor":
            case "FocusBackgroundColor":
            case "FocusElevation":
            case "FocusTextColor":
            case "HoverBackgroundColor":
            case "HoverElevation":
            case "HoverTextColor":
            case "IconBackgroundColor":
            case "IconBorderColor":
            case "IconBorderWidth":
            case "IconCornerRadius":
            case "IconDisabledBackgroundColor":
            case "IconDisabledBorderColor":
            case "IconDisabledElevation":
            case "IconDisabledTextColor":
            case "IconFocusBackgroundColor":
            case "IconFocusElevation":
            case "IconFocusTextColor":
            case "IconHoverBackgroundColor":
            case "IconHoverElevation":
            case "IconHoverTextColor":
            case "IconRestingElevation":
            case "IconRippleColor":
            case "IconTextColor":
            // The state flags are notified under their own names, like the style values.
            case "IsDisabled":
            case "IsFocused":
            case "IsFocusStyleEnabled":
            case "IsHover":
            case "MinHeight":
            case "MinWidth":
            case "OutlinedBackgroundColor":
            case "OutlinedBorderColor":
            case "OutlinedBorderWidth":
            case "OutlinedCornerRadius":
            case "OutlinedDisabledBackgroundColor":
            case "OutlinedDisabledBorderColor":
            case "OutlinedDisabledElevation":
            case "OutlinedDisabledTextColor":
            case "OutlinedFocusBackgroundColor":
            case "OutlinedFocusElevation":
            case "OutlinedFocusTextColor":
            case "OutlinedHoverBackgroundColor":
            case "OutlinedHoverElevation":
            case "OutlinedHoverTextColor":
            case "OutlinedRestingElevation":
            case "OutlinedRippleColor":
            case "OutlinedTextColor":
            case "RaisedBackgroundColor":
            case "RaisedBorderColor":
            case "RaisedBorderWidth":
            case "RaisedCornerRadius":
            case "RaisedDisabledBackgroundColor":
            case "RaisedDisabledBorderColor":
            case "RaisedDisabledElevation":
            case "RaisedDisabledTextColor":
            case "RaisedFocusBackgroundColor":
            case "RaisedFocusElevation":
            case "RaisedFocusTextColor":
            case "RaisedHoverBackgroundColor":
            case "RaisedHoverElevation":
            case "RaisedHoverTextColor":
            case "RaisedRestingElevation":
            case "RaisedRippleColor":
            case "RaisedTextColor":
            case "RestingElevation":
            case "RippleColor":
            // TextColor is the last name forwarded one-to-one. Only TextStyle needs a mapping.
            case "TextColor":
                // The same string reaches OnPropertyChanged that arrived as the argument. Example:
                // "RaisedHoverElevation" in gives "RaisedHoverElevation" out, with no renaming.
                this.OnPropertyChanged(propertyName);
                break;
            // TextStyle is not a property on the control, so raising "TextStyle" would name
            // nothing a listener could read. Instead it raises the four font properties that the
            // first switch just rewrote.
            case "TextStyle":
                // The four notifications follow the same order as the four writes: family, size,
                // weight, style. Each name matches a WPF font property that the first switch set
                // on this control.
                this.OnPropertyChanged("FontFamily");
                this.OnPropertyChanged("FontSize");
                this.OnPropertyChanged("FontWeight");
                // Nothing is raised for "TextStyle" itself. Code that watches for that name on
                // XamButton receives no event, only the four font names.
                this.OnPropertyChanged("FontStyle");
                break;
            } // switch
            }
        }
    }
}
