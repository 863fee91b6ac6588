/*
 * Copies values from the object held in Implementation onto XamButton's dependency properties,
 * then passes the change on to the button's own property-change listeners.
 * OnImplementation_PropertyChanged works in two phases. First it writes one value, a group of
 * values, or all of them. Then it hands a name to OnPropertyChanged, so a listener that is told of
 * a change can already read the new dependency property value. A null or empty name refreshes
 * everything, a known name refreshes only its own property, and TextStyle fans out to four font
 * properties.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Runtime.CompilerServices;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs
{
    public partial class XamButton : System.Windows.Controls.ContentControl, System.ComponentModel.INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// Receives the name of the property that Implementation reports as changed. Implementation
        /// must be non-null for any empty or recognised name, because every branch that does work
        /// reads from it. A name that neither switch matches reads nothing and does nothing. The
        /// method is internal and virtual. An override that skips the base call loses both the
        /// value copy and the notification that follows it.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(System.String propertyName)
        {
            // Null and "" both land in this branch and are treated as a change to every property.
            // A name of " " does not: IsNullOrEmpty counts whitespace as a real name. Such a name
            // falls through to the switch, matches no case, and leaves the button untouched.
            if(string.IsNullOrEmpty(propertyName))
            {
                        // Read-only dependency properties can only be written through their
                        // DependencyPropertyKey. In WPF, SetValue or SetCurrentValue with the
                        // public DependencyProperty of a read-only property throws. So all 23
                        // Actual values at the top of this block go through the PropertyKey fields
                        // with SetValue. The settable properties after them use SetCurrentValue.
                        this.SetValue(XamButton.ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                        // ActualBackgroundColor and BackgroundColor are separate properties,
                        // filled from separate Implementation members. This block copies both of
                        // them. In the switch below, each one moves only when its own name
                        // arrives.
                        this.SetValue(XamButton.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                        this.SetValue(XamButton.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                        // Each line reads Implementation afresh instead of caching a snapshot. The
                        // button therefore receives whatever each member returns at the moment its
                        // line runs.
                        this.SetValue(XamButton.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                        this.SetValue(XamButton.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                        // This method never derives ActualDensity from Density, or the reverse.
                        // The read-only ActualDensity on the button changes only when
                        // Implementation reports ActualDensity itself or reports an empty name.
                        this.SetValue(XamButton.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        this.SetValue(XamButton.ActualDisabledBackgroundColorPropertyKey, this.Implementation.ActualDisabledBackgroundColor);
                        this.SetValue(XamButton.ActualDisabledBorderColorPropertyKey, this.Implementation.ActualDisabledBorderColor);
                        // The disabled, focus, hover and resting elevations are each copied as
                        // their own read-only value. This method does not choose which of them
                        // applies; it only mirrors what Implementation returns.
                        this.SetValue(XamButton.ActualDisabledElevationPropertyKey, this.Implementation.ActualDisabledElevation);
                        this.SetValue(XamButton.ActualDisabledTextColorPropertyKey, this.Implementation.ActualDisabledTextColor);
                        // ActualDisableRipple comes from its own Implementation member, not from
                        // DisableRipple. DisableRipple is copied separately by SetCurrentValue
                        // further down, so the button exposes the two as distinct properties.
                        this.SetValue(XamButton.ActualDisableRipplePropertyKey, this.Implementation.ActualDisableRipple);
                        this.SetValue(XamButton.ActualElevationModePropertyKey, this.Implementation.ActualElevationMode);
                        this.SetValue(XamButton.ActualFocusBackgroundColorPropertyKey, this.Implementation.ActualFocusBackgroundColor);
                        this.SetValue(XamButton.ActualFocusElevationPropertyKey, this.Implementation.ActualFocusElevation);
                        this.SetValue(XamButton.ActualFocusTextColorPropertyKey, this.Implementation.ActualFocusTextColor);
                        this.SetValue(XamButton.ActualHoverBackgroundColorPropertyKey, this.Implementation.ActualHoverBackgroundColor);
                        this.SetValue(XamButton.ActualHoverElevationPropertyKey, this.Implementation.ActualHoverElevation);
                        this.SetValue(XamButton.ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                        // The ambient, penumbra and umbra shadow colours are three independent
                        // read-only values. Each is read straight from Implementation, and none is
                        // computed from another here.
                        this.SetValue(XamButton.ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                        this.SetValue(XamButton.ActualRestingElevationPropertyKey, this.Implementation.ActualRestingElevation);
                        this.SetValue(XamButton.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                        this.SetValue(XamButton.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                        // This is the last write through a property key. From the next line on,
                        // values land in settable properties. The choice between SetValue with a
                        // key and SetCurrentValue has to follow how each property was registered.
                        this.SetValue(XamButton.ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                        // SetCurrentValue changes the effective value without changing where WPF
                        // records the value as coming from. A one-way binding, style setter or
                        // local value on BackgroundColor therefore stays in place. Plain SetValue
                        // would replace a one-way binding with a local value and cut the property
                        // off from its source. When the new value equals the current one, WPF
                        // reports no dependency property change.
                        this.SetCurrentValue(XamButton.BackgroundColorProperty, this.Implementation.BackgroundColor);
                        this.SetCurrentValue(XamButton.BaseThemeProperty, this.Implementation.BaseTheme);
                        this.SetCurrentValue(XamButton.BorderColorProperty, this.Implementation.BorderColor);
                        this.SetCurrentValue(XamButton.BorderWidthProperty, this.Implementation.BorderWidth);
                        // The four content paddings are separate properties rather than one
                        // combined value, copied bottom, left, right, top. A change to a single
                        // side updates only that side in the switch below.
                        this.SetCurrentValue(XamButton.ContentPaddingBottomProperty, this.Implementation.ContentPaddingBottom);
                        this.SetCurrentValue(XamButton.ContentPaddingLeftProperty, this.Implementation.ContentPaddingLeft);
                        this.SetCurrentValue(XamButton.ContentPaddingRightProperty, this.Implementation.ContentPaddingRight);
                        this.SetCurrentValue(XamButton.ContentPaddingTopProperty, this.Implementation.ContentPaddingTop);
                        // CornerRadius is the unprefixed setting. The Fab, Flat, Icon, Outlined
                        // and Raised corner radii further down are distinct properties, each with
                        // its own Implementation member and its own case.
                        this.SetCurrentValue(XamButton.CornerRadiusProperty, this.Implementation.CornerRadius);
                        this.SetCurrentValue(XamButton.DensityProperty, this.Implementation.Density);
                        this.SetCurrentValue(XamButton.DisabledBackgroundColorProperty, this.Implementation.DisabledBackgroundColor);
                        this.SetCurrentValue(XamButton.DisabledBorderColorProperty, this.Implementation.DisabledBorderColor);
                        this.SetCurrentValue(XamButton.DisabledElevationProperty, this.Implementation.DisabledElevation);
                        this.SetCurrentValue(XamButton.DisabledTextColorProperty, this.Implementation.DisabledTextColor);
                        // The four Disable flags are copied as plain values and are not acted on
                        // here. A change to one of them in Implementation only changes what the
                        // button reports.
                        this.SetCurrentValue(XamButton.DisableHoverProperty, this.Implementation.DisableHover);
                        this.SetCurrentValue(XamButton.DisablePointerProperty, this.Implementation.DisablePointer);
                        this.SetCurrentValue(XamButton.DisableRippleProperty, this.Implementation.DisableRipple);
                        this.SetCurrentValue(XamButton.DisableTransitionsProperty, this.Implementation.DisableTransitions);
                        // Implementation.DisplayType is cast explicitly to ButtonDisplayStyle, the
                        // type DisplayTypeProperty holds. WPF rejects a value whose type does not
                        // match the dependency property, so the conversion has to happen before
                        // SetCurrentValue. The DisplayType case in the switch performs the same
                        // cast, and the two must stay alike.
                        this.SetCurrentValue(XamButton.DisplayTypeProperty, (ButtonDisplayStyle)this.Implementation.DisplayType);
                        this.SetCurrentValue(XamButton.ElevationModeProperty, this.Implementation.ElevationMode);
                        // From here the block copies five families of 17 properties each, prefixed
                        // Fab, Flat, Icon, Outlined and Raised. Each family covers background,
                        // border colour and width, corner radius, four disabled values, three
                        // focus, three hover, resting elevation, ripple and text colour. Counting
                        // them, the refresh writes 23 read-only values plus 121 settable ones, 144
                        // by name, then four font properties: 148 writes in all.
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
                        // FillAvailableSpace sits between the Fab and Flat families but belongs to
                        // neither. Like the other unprefixed settings, it has a single
                        // Implementation member and a single case.
                        this.SetCurrentValue(XamButton.FillAvailableSpaceProperty, this.Implementation.FillAvailableSpace);
                        // The Flat family repeats the same 17 members as Fab, each read from its
                        // own Implementation member. A Flat value never borrows a Fab or
                        // unprefixed value here.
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
                        // The unprefixed Focus and Hover values follow the five families. They are
                        // separate from the prefixed versions and from the read-only Actual focus
                        // and hover results at the top of the block.
                        this.SetCurrentValue(XamButton.FocusBackgroundColorProperty, this.Implementation.FocusBackgroundColor);
                        this.SetCurrentValue(XamButton.FocusElevationProperty, this.Implementation.FocusElevation);
                        this.SetCurrentValue(XamButton.FocusTextColorProperty, this.Implementation.FocusTextColor);
                        this.SetCurrentValue(XamButton.HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
                        this.SetCurrentValue(XamButton.HoverElevationProperty, this.Implementation.HoverElevation);
                        this.SetCurrentValue(XamButton.HoverTextColorProperty, this.Implementation.HoverTextColor);
                        // The Icon family again holds 17 members. Changing one Icon value in
                        // Implementation and reporting its name updates only that member on the
                        // button.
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
                        // IsDisabled, IsFocused, IsFocusStyleEnabled and IsHover are state flags
                        // that flow only from Implementation to the button here. A focus or hover
                        // state that Implementation tracks becomes visible on the button through
                        // these copies.
                        this.SetCurrentValue(XamButton.IsDisabledProperty, this.Implementation.IsDisabled);
                        this.SetCurrentValue(XamButton.IsFocusedProperty, this.Implementation.IsFocused);
                        this.SetCurrentValue(XamButton.IsFocusStyleEnabledProperty, this.Implementation.IsFocusStyleEnabled);
                        this.SetCurrentValue(XamButton.IsHoverProperty, this.Implementation.IsHover);
                        // The minimum sizes are copied like every other value. The height and
                        // width Implementation reports become the button's own MinHeight and
                        // MinWidth, while SetCurrentValue leaves any binding on them in place.
                        this.SetCurrentValue(XamButton.MinHeightProperty, this.Implementation.MinHeight);
                        this.SetCurrentValue(XamButton.MinWidthProperty, this.Implementation.MinWidth);
                        // The Outlined family, 17 members, copied the same way as the families
                        // before it.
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
                        // The Raised family is the fifth and last group of 17. After it come the
                        // three unprefixed values still left: RestingElevation, RippleColor and
                        // TextColor.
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
                        // RestingElevation here is the unprefixed setting. ActualRestingElevation,
                        // copied through its key near the top, is a different property with its
                        // own member.
                        this.SetCurrentValue(XamButton.RestingElevationProperty, this.Implementation.RestingElevation);
                        this.SetCurrentValue(XamButton.RippleColorProperty, this.Implementation.RippleColor);
                        // TextColor is the last settable property copied by name. The font values
                        // that follow have no matching Implementation member and are built from
                        // TextStyle instead.
                        this.SetCurrentValue(XamButton.TextColorProperty, this.Implementation.TextColor);
                        // TextStyle does not map to one property: FontUtil reads it four times,
                        // once for each WPF font property. Each call also gets a second argument
                        // of the matching kind: the family name "Verdana", size 13,
                        // FontWeights.Normal and FontStyles.Normal. The TextStyle case below
                        // repeats these four lines and must stay in step with them.
                        this.SetCurrentValue(XamButton.FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                        // WPF stores FontSize as a double and checks the type on write. Whatever
                        // GetFontSize returns for this TextStyle therefore has to be a double, or
                        // the write is rejected.
                        this.SetCurrentValue(XamButton.FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13));
                        this.SetCurrentValue(XamButton.FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                        this.SetCurrentValue(XamButton.FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
            }
            else
            {
                // A non-empty name selects exactly one case. C# matches switch strings with
                // ordinal, case-sensitive equality, so "textColor" or "TextColor " matches
                // nothing. There is no default case, so such a name skips this switch, also
                // matches nothing in the notification switch below, and the call has no effect.
                switch (propertyName)
                {
                                        // Each case name must match exactly the name
                                        // Implementation reports. Each case writes only the
                                        // property it names, making the same write the empty-name
                                        // refresh makes for that name.
                                        case "ActualAmbientShadowColor":
                        {
                            // The single-name path keeps the same SetValue-with-key rule as the
                            // refresh. Every Actual case below uses its PropertyKey, never the
                            // public property.
                            this.SetValue(XamButton.ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                            break;
                        }
                                        case "ActualBackgroundColor":
                        {
                            this.SetValue(XamButton.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
                            break;
                        }
                                        case "ActualBorderColor":
                        {
                            this.SetValue(XamButton.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
                            break;
                        }
                                        case "ActualBorderWidth":
                        {
                            // ActualBorderWidth moves alone here. The unprefixed BorderWidth and
                            // the five prefixed border widths keep their values until their own
                            // names are reported.
                            this.SetValue(XamButton.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
                            break;
                        }
                                        case "ActualCornerRadius":
                        {
                            this.SetValue(XamButton.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
                            break;
                        }
                                        case "ActualDensity":
                        {
                            this.SetValue(XamButton.ActualDensityPropertyKey, this.Implementation.ActualDensity);
                            break;
                        }
                                        case "ActualDisabledBackgroundColor":
                        {
                            this.SetValue(XamButton.ActualDisabledBackgroundColorPropertyKey, this.Implementation.ActualDisabledBackgroundColor);
                            break;
                        }
                                        case "ActualDisabledBorderColor":
                        {
                            this.SetValue(XamButton.ActualDisabledBorderColorPropertyKey, this.Implementation.ActualDisabledBorderColor);
                            break;
                        }
                                        case "ActualDisabledElevation":
                        {
                            this.SetValue(XamButton.ActualDisabledElevationPropertyKey, this.Implementation.ActualDisabledElevation);
                            break;
                        }
                                        case "ActualDisabledTextColor":
                        {
                            this.SetValue(XamButton.ActualDisabledTextColorPropertyKey, this.Implementation.ActualDisabledTextColor);
                            break;
                        }
                                        // This case reacts only to the exact name
                                        // ActualDisableRipple. A DisableRipple notification goes
                                        // to its own case further down and does not refresh this
                                        // read-only value.
                                        case "ActualDisableRipple":
                        {
                            this.SetValue(XamButton.ActualDisableRipplePropertyKey, this.Implementation.ActualDisableRipple);
                            break;
                        }
                                        case "ActualElevationMode":
                        {
                            // ActualElevationMode and ElevationMode are independent here.
                            // Reporting one does not refresh the other.
                            this.SetValue(XamButton.ActualElevationModePropertyKey, this.Implementation.ActualElevationMode);
                            break;
                        }
                                        case "ActualFocusBackgroundColor":
                        {
                            this.SetValue(XamButton.ActualFocusBackgroundColorPropertyKey, this.Implementation.ActualFocusBackgroundColor);
                            break;
                        }
                                        case "ActualFocusElevation":
                        {
                            this.SetValue(XamButton.ActualFocusElevationPropertyKey, this.Implementation.ActualFocusElevation);
                            break;
                        }
                                        case "ActualFocusTextColor":
                        {
                            this.SetValue(XamButton.ActualFocusTextColorPropertyKey, this.Implementation.ActualFocusTextColor);
                            break;
                        }
                                        case "ActualHoverBackgroundColor":
                        {
                            this.SetValue(XamButton.ActualHoverBackgroundColorPropertyKey, this.Implementation.ActualHoverBackgroundColor);
                            break;
                        }
                                        case "ActualHoverElevation":
                        {
                            this.SetValue(XamButton.ActualHoverElevationPropertyKey, this.Implementation.ActualHoverElevation);
                            break;
                        }
                                        case "ActualHoverTextColor":
                        {
                            this.SetValue(XamButton.ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
                            break;
                        }
                                        case "ActualPenumbraShadowColor":
                        {
                            // The shadow colours each have their own case. A change that affects
                            // several of them reaches the button only as several calls, one per
                            // name, or as one empty-name call.
                            this.SetValue(XamButton.ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                            break;
                        }
                                        case "ActualRestingElevation":
                        {
                            this.SetValue(XamButton.ActualRestingElevationPropertyKey, this.Implementation.ActualRestingElevation);
                            break;
                        }
                                        // Example: Implementation reports "ActualRippleColor".
                                        // Only this case runs, so ActualRippleColor on the button
                                        // takes the new value while RippleColor and the five
                                        // prefixed ripple colours stay as they were. The
                                        // notification switch then announces "ActualRippleColor".
                                        case "ActualRippleColor":
                        {
                            this.SetValue(XamButton.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                            break;
                        }
                                        case "ActualTextColor":
                        {
                            this.SetValue(XamButton.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                            break;
                        }
                                        case "ActualUmbraShadowColor":
                        {
                            // This is the last read-only case. All 23 Actual names have a case
                            // here, matching the 23 keyed writes in the refresh.
                            this.SetValue(XamButton.ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                            break;
                        }
                                        // From BackgroundColor on, cases write through
                                        // SetCurrentValue and keep bindings on the button in
                                        // place. A BackgroundColor change leaves
                                        // ActualBackgroundColor as it was until that name arrives.
                                        case "BackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.BackgroundColorProperty, this.Implementation.BackgroundColor);
                            break;
                        }
                                        // A BaseTheme change copies only BaseTheme. Properties the
                                        // theme may influence are refreshed only if Implementation
                                        // also reports them by name, or sends an empty name.
                                        case "BaseTheme":
                        {
                            this.SetCurrentValue(XamButton.BaseThemeProperty, this.Implementation.BaseTheme);
                            break;
                        }
                                        case "BorderColor":
                        {
                            this.SetCurrentValue(XamButton.BorderColorProperty, this.Implementation.BorderColor);
                            break;
                        }
                                        case "BorderWidth":
                        {
                            this.SetCurrentValue(XamButton.BorderWidthProperty, this.Implementation.BorderWidth);
                            break;
                        }
                                        // Example: Implementation reports "ContentPaddingBottom".
                                        // This case updates the bottom padding only, and the left,
                                        // right and top paddings keep their earlier values.
                                        case "ContentPaddingBottom":
                        {
                            this.SetCurrentValue(XamButton.ContentPaddingBottomProperty, this.Implementation.ContentPaddingBottom);
                            break;
                        }
                                        case "ContentPaddingLeft":
                        {
                            this.SetCurrentValue(XamButton.ContentPaddingLeftProperty, this.Implementation.ContentPaddingLeft);
                            break;
                        }
                                        case "ContentPaddingRight":
                        {
                            this.SetCurrentValue(XamButton.ContentPaddingRightProperty, this.Implementation.ContentPaddingRight);
                            break;
                        }
                                        case "ContentPaddingTop":
                        {
                            this.SetCurrentValue(XamButton.ContentPaddingTopProperty, this.Implementation.ContentPaddingTop);
                            break;
                        }
                                        case "CornerRadius":
                        {
                            // CornerRadius updates only the unprefixed value. FabCornerRadius,
                            // FlatCornerRadius and the rest each need their own report.
                            this.SetCurrentValue(XamButton.CornerRadiusProperty, this.Implementation.CornerRadius);
                            break;
                        }
                                        case "Density":
                        {
                            this.SetCurrentValue(XamButton.DensityProperty, this.Implementation.Density);
                            break;
                        }
                                        case "DisabledBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.DisabledBackgroundColorProperty, this.Implementation.DisabledBackgroundColor);
                            break;
                        }
                                        case "DisabledBorderColor":
                        {
                            this.SetCurrentValue(XamButton.DisabledBorderColorProperty, this.Implementation.DisabledBorderColor);
                            break;
                        }
                                        case "DisabledElevation":
                        {
                            this.SetCurrentValue(XamButton.DisabledElevationProperty, this.Implementation.DisabledElevation);
                            break;
                        }
                                        case "DisabledTextColor":
                        {
                            this.SetCurrentValue(XamButton.DisabledTextColorProperty, this.Implementation.DisabledTextColor);
                            break;
                        }
                                        // The Disable flags each have their own case, so a report
                                        // of one flag never touches the other three.
                                        case "DisableHover":
                        {
                            this.SetCurrentValue(XamButton.DisableHoverProperty, this.Implementation.DisableHover);
                            break;
                        }
                                        case "DisablePointer":
                        {
                            this.SetCurrentValue(XamButton.DisablePointerProperty, this.Implementation.DisablePointer);
                            break;
                        }
                                        case "DisableRipple":
                        {
                            this.SetCurrentValue(XamButton.DisableRippleProperty, this.Implementation.DisableRipple);
                            break;
                        }
                                        case "DisableTransitions":
                        {
                            this.SetCurrentValue(XamButton.DisableTransitionsProperty, this.Implementation.DisableTransitions);
                            break;
                        }
                                        // This is the same cast to ButtonDisplayStyle as in the
                                        // refresh block. If the type behind
                                        // Implementation.DisplayType changes, both places need the
                                        // same change.
                                        case "DisplayType":
                        {
                            this.SetCurrentValue(XamButton.DisplayTypeProperty, (ButtonDisplayStyle)this.Implementation.DisplayType);
                            break;
                        }
                                        case "ElevationMode":
                        {
                            this.SetCurrentValue(XamButton.ElevationModeProperty, this.Implementation.ElevationMode);
                            break;
                        }
                                        // The 17 Fab cases, like the Flat, Icon, Outlined and
                                        // Raised groups after them, each copy a single member. A
                                        // family-wide restyle in Implementation reaches the button
                                        // only as 17 separate calls or one empty-name call.
                                        case "FabBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FabBackgroundColorProperty, this.Implementation.FabBackgroundColor);
                            break;
                        }
                                        case "FabBorderColor":
                        {
                            this.SetCurrentValue(XamButton.FabBorderColorProperty, this.Implementation.FabBorderColor);
                            break;
                        }
                                        case "FabBorderWidth":
                        {
                            this.SetCurrentValue(XamButton.FabBorderWidthProperty, this.Implementation.FabBorderWidth);
                            break;
                        }
                                        case "FabCornerRadius":
                        {
                            this.SetCurrentValue(XamButton.FabCornerRadiusProperty, this.Implementation.FabCornerRadius);
                            break;
                        }
                                        case "FabDisabledBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FabDisabledBackgroundColorProperty, this.Implementation.FabDisabledBackgroundColor);
                            break;
                        }
                                        case "FabDisabledBorderColor":
                        {
                            this.SetCurrentValue(XamButton.FabDisabledBorderColorProperty, this.Implementation.FabDisabledBorderColor);
                            break;
                        }
                                        case "FabDisabledElevation":
                        {
                            this.SetCurrentValue(XamButton.FabDisabledElevationProperty, this.Implementation.FabDisabledElevation);
                            break;
                        }
                                        case "FabDisabledTextColor":
                        {
                            this.SetCurrentValue(XamButton.FabDisabledTextColorProperty, this.Implementation.FabDisabledTextColor);
                            break;
                        }
                                        case "FabFocusBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FabFocusBackgroundColorProperty, this.Implementation.FabFocusBackgroundColor);
                            break;
                        }
                                        case "FabFocusElevation":
                        {
                            this.SetCurrentValue(XamButton.FabFocusElevationProperty, this.Implementation.FabFocusElevation);
                            break;
                        }
                                        case "FabFocusTextColor":
                        {
                            this.SetCurrentValue(XamButton.FabFocusTextColorProperty, this.Implementation.FabFocusTextColor);
                            break;
                        }
                                        case "FabHoverBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FabHoverBackgroundColorProperty, this.Implementation.FabHoverBackgroundColor);
                            break;
                        }
                                        case "FabHoverElevation":
                        {
                            this.SetCurrentValue(XamButton.FabHoverElevationProperty, this.Implementation.FabHoverElevation);
                            break;
                        }
                                        case "FabHoverTextColor":
                        {
                            this.SetCurrentValue(XamButton.FabHoverTextColorProperty, this.Implementation.FabHoverTextColor);
                            break;
                        }
                                        case "FabRestingElevation":
                        {
                            // Each family's resting elevation is separate from the unprefixed
                            // RestingElevation and from ActualRestingElevation. Each needs its own
                            // name to be refreshed.
                            this.SetCurrentValue(XamButton.FabRestingElevationProperty, this.Implementation.FabRestingElevation);
                            break;
                        }
                                        case "FabRippleColor":
                        {
                            this.SetCurrentValue(XamButton.FabRippleColorProperty, this.Implementation.FabRippleColor);
                            break;
                        }
                                        case "FabTextColor":
                        {
                            this.SetCurrentValue(XamButton.FabTextColorProperty, this.Implementation.FabTextColor);
                            break;
                        }
                                        // FillAvailableSpace gets a single-property update like
                                        // the colour values. The button's layout reacts only
                                        // through whatever reads this dependency property.
                                        case "FillAvailableSpace":
                        {
                            this.SetCurrentValue(XamButton.FillAvailableSpaceProperty, this.Implementation.FillAvailableSpace);
                            break;
                        }
                                        // The Flat cases follow the same one-name, one-write
                                        // pattern. The 17 Flat names here match the 17 Flat writes
                                        // in the refresh.
                                        case "FlatBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FlatBackgroundColorProperty, this.Implementation.FlatBackgroundColor);
                            break;
                        }
                                        case "FlatBorderColor":
                        {
                            this.SetCurrentValue(XamButton.FlatBorderColorProperty, this.Implementation.FlatBorderColor);
                            break;
                        }
                                        case "FlatBorderWidth":
                        {
                            this.SetCurrentValue(XamButton.FlatBorderWidthProperty, this.Implementation.FlatBorderWidth);
                            break;
                        }
                                        case "FlatCornerRadius":
                        {
                            this.SetCurrentValue(XamButton.FlatCornerRadiusProperty, this.Implementation.FlatCornerRadius);
                            break;
                        }
                                        case "FlatDisabledBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FlatDisabledBackgroundColorProperty, this.Implementation.FlatDisabledBackgroundColor);
                            break;
                        }
                                        case "FlatDisabledBorderColor":
                        {
                            this.SetCurrentValue(XamButton.FlatDisabledBorderColorProperty, this.Implementation.FlatDisabledBorderColor);
                            break;
                        }
                                        case "FlatDisabledElevation":
                        {
                            this.SetCurrentValue(XamButton.FlatDisabledElevationProperty, this.Implementation.FlatDisabledElevation);
                            break;
                        }
                                        case "FlatDisabledTextColor":
                        {
                            this.SetCurrentValue(XamButton.FlatDisabledTextColorProperty, this.Implementation.FlatDisabledTextColor);
                            break;
                        }
                                        case "FlatFocusBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FlatFocusBackgroundColorProperty, this.Implementation.FlatFocusBackgroundColor);
                            break;
                        }
                                        case "FlatFocusElevation":
                        {
                            this.SetCurrentValue(XamButton.FlatFocusElevationProperty, this.Implementation.FlatFocusElevation);
                            break;
                        }
                                        case "FlatFocusTextColor":
                        {
                            this.SetCurrentValue(XamButton.FlatFocusTextColorProperty, this.Implementation.FlatFocusTextColor);
                            break;
                        }
                                        case "FlatHoverBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FlatHoverBackgroundColorProperty, this.Implementation.FlatHoverBackgroundColor);
                            break;
                        }
                                        case "FlatHoverElevation":
                        {
                            this.SetCurrentValue(XamButton.FlatHoverElevationProperty, this.Implementation.FlatHoverElevation);
                            break;
                        }
                                        case "FlatHoverTextColor":
                        {
                            this.SetCurrentValue(XamButton.FlatHoverTextColorProperty, this.Implementation.FlatHoverTextColor);
                            break;
                        }
                                        case "FlatRestingElevation":
                        {
                            this.SetCurrentValue(XamButton.FlatRestingElevationProperty, this.Implementation.FlatRestingElevation);
                            break;
                        }
                                        case "FlatRippleColor":
                        {
                            this.SetCurrentValue(XamButton.FlatRippleColorProperty, this.Implementation.FlatRippleColor);
                            break;
                        }
                                        case "FlatTextColor":
                        {
                            this.SetCurrentValue(XamButton.FlatTextColorProperty, this.Implementation.FlatTextColor);
                            break;
                        }
                                        // The unprefixed focus values are refreshed apart from
                                        // their Fab, Flat, Icon, Outlined and Raised versions and
                                        // from the Actual focus values.
                                        case "FocusBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.FocusBackgroundColorProperty, this.Implementation.FocusBackgroundColor);
                            break;
                        }
                                        case "FocusElevation":
                        {
                            this.SetCurrentValue(XamButton.FocusElevationProperty, this.Implementation.FocusElevation);
                            break;
                        }
                                        case "FocusTextColor":
                        {
                            this.SetCurrentValue(XamButton.FocusTextColorProperty, this.Implementation.FocusTextColor);
                            break;
                        }
                                        case "HoverBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
                            break;
                        }
                                        case "HoverElevation":
                        {
                            this.SetCurrentValue(XamButton.HoverElevationProperty, this.Implementation.HoverElevation);
                            break;
                        }
                                        case "HoverTextColor":
                        {
                            this.SetCurrentValue(XamButton.HoverTextColorProperty, this.Implementation.HoverTextColor);
                            break;
                        }
                                        // The Icon cases begin here, again 17 of them, each
                                        // updating one Icon property from its Implementation
                                        // member.
                                        case "IconBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.IconBackgroundColorProperty, this.Implementation.IconBackgroundColor);
                            break;
                        }
                                        case "IconBorderColor":
                        {
                            this.SetCurrentValue(XamButton.IconBorderColorProperty, this.Implementation.IconBorderColor);
                            break;
                        }
                                        case "IconBorderWidth":
                        {
                            this.SetCurrentValue(XamButton.IconBorderWidthProperty, this.Implementation.IconBorderWidth);
                            break;
                        }
                                        case "IconCornerRadius":
                        {
                            this.SetCurrentValue(XamButton.IconCornerRadiusProperty, this.Implementation.IconCornerRadius);
                            break;
                        }
                                        case "IconDisabledBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.IconDisabledBackgroundColorProperty, this.Implementation.IconDisabledBackgroundColor);
                            break;
                        }
                                        case "IconDisabledBorderColor":
                        {
                            this.SetCurrentValue(XamButton.IconDisabledBorderColorProperty, this.Implementation.IconDisabledBorderColor);
                            break;
                        }
                                        case "IconDisabledElevation":
                        {
                            this.SetCurrentValue(XamButton.IconDisabledElevationProperty, this.Implementation.IconDisabledElevation);
                            break;
                        }
                                        case "IconDisabledTextColor":
                        {
                            this.SetCurrentValue(XamButton.IconDisabledTextColorProperty, this.Implementation.IconDisabledTextColor);
                            break;
                        }
                                        case "IconFocusBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.IconFocusBackgroundColorProperty, this.Implementation.IconFocusBackgroundColor);
                            break;
                        }
                                        case "IconFocusElevation":
                        {
                            this.SetCurrentValue(XamButton.IconFocusElevationProperty, this.Implementation.IconFocusElevation);
                            break;
                        }
                                        case "IconFocusTextColor":
                        {
                            this.SetCurrentValue(XamButton.IconFocusTextColorProperty, this.Implementation.IconFocusTextColor);
                            break;
                        }
                                        case "IconHoverBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.IconHoverBackgroundColorProperty, this.Implementation.IconHoverBackgroundColor);
                            break;
                        }
                                        case "IconHoverElevation":
                        {
                            this.SetCurrentValue(XamButton.IconHoverElevationProperty, this.Implementation.IconHoverElevation);
                            break;
                        }
                                        case "IconHoverTextColor":
                        {
                            this.SetCurrentValue(XamButton.IconHoverTextColorProperty, this.Implementation.IconHoverTextColor);
                            break;
                        }
                                        case "IconRestingElevation":
                        {
                            this.SetCurrentValue(XamButton.IconRestingElevationProperty, this.Implementation.IconRestingElevation);
                            break;
                        }
                                        case "IconRippleColor":
                        {
                            this.SetCurrentValue(XamButton.IconRippleColorProperty, this.Implementation.IconRippleColor);
                            break;
                        }
                                        case "IconTextColor":
                        {
                            this.SetCurrentValue(XamButton.IconTextColorProperty, this.Implementation.IconTextColor);
                            break;
                        }
                                        // IsDisabled is mirrored like any other value. This case
                                        // changes only IsDisabled; the disabled colours and
                                        // elevations move only when their own names are reported.
                                        case "IsDisabled":
                        {
                            this.SetCurrentValue(XamButton.IsDisabledProperty, this.Implementation.IsDisabled);
                            break;
                        }
                                        // IsFocused and IsHover reach the button only through
                                        // these cases or the empty-name refresh. The button's copy
                                        // of either flag lags Implementation until it reports the
                                        // name.
                                        case "IsFocused":
                        {
                            this.SetCurrentValue(XamButton.IsFocusedProperty, this.Implementation.IsFocused);
                            break;
                        }
                                        case "IsFocusStyleEnabled":
                        {
                            this.SetCurrentValue(XamButton.IsFocusStyleEnabledProperty, this.Implementation.IsFocusStyleEnabled);
                            break;
                        }
                                        case "IsHover":
                        {
                            this.SetCurrentValue(XamButton.IsHoverProperty, this.Implementation.IsHover);
                            break;
                        }
                                        // A minimum-size change arrives one dimension at a time. A
                                        // MinHeight report leaves MinWidth unchanged.
                                        case "MinHeight":
                        {
                            this.SetCurrentValue(XamButton.MinHeightProperty, this.Implementation.MinHeight);
                            break;
                        }
                                        case "MinWidth":
                        {
                            this.SetCurrentValue(XamButton.MinWidthProperty, this.Implementation.MinWidth);
                            break;
                        }
                                        // The Outlined cases: 17 names, each copying one member
                                        // through SetCurrentValue.
                                        case "OutlinedBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedBackgroundColorProperty, this.Implementation.OutlinedBackgroundColor);
                            break;
                        }
                                        case "OutlinedBorderColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedBorderColorProperty, this.Implementation.OutlinedBorderColor);
                            break;
                        }
                                        case "OutlinedBorderWidth":
                        {
                            this.SetCurrentValue(XamButton.OutlinedBorderWidthProperty, this.Implementation.OutlinedBorderWidth);
                            break;
                        }
                                        case "OutlinedCornerRadius":
                        {
                            this.SetCurrentValue(XamButton.OutlinedCornerRadiusProperty, this.Implementation.OutlinedCornerRadius);
                            break;
                        }
                                        case "OutlinedDisabledBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedDisabledBackgroundColorProperty, this.Implementation.OutlinedDisabledBackgroundColor);
                            break;
                        }
                                        case "OutlinedDisabledBorderColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedDisabledBorderColorProperty, this.Implementation.OutlinedDisabledBorderColor);
                            break;
                        }
                                        case "OutlinedDisabledElevation":
                        {
                            this.SetCurrentValue(XamButton.OutlinedDisabledElevationProperty, this.Implementation.OutlinedDisabledElevation);
                            break;
                        }
                                        case "OutlinedDisabledTextColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedDisabledTextColorProperty, this.Implementation.OutlinedDisabledTextColor);
                            break;
                        }
                                        case "OutlinedFocusBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedFocusBackgroundColorProperty, this.Implementation.OutlinedFocusBackgroundColor);
                            break;
                        }
                                        case "OutlinedFocusElevation":
                        {
                            this.SetCurrentValue(XamButton.OutlinedFocusElevationProperty, this.Implementation.OutlinedFocusElevation);
                            break;
                        }
                                        case "OutlinedFocusTextColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedFocusTextColorProperty, this.Implementation.OutlinedFocusTextColor);
                            break;
                        }
                                        case "OutlinedHoverBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedHoverBackgroundColorProperty, this.Implementation.OutlinedHoverBackgroundColor);
                            break;
                        }
                                        case "OutlinedHoverElevation":
                        {
                            this.SetCurrentValue(XamButton.OutlinedHoverElevationProperty, this.Implementation.OutlinedHoverElevation);
                            break;
                        }
                                        case "OutlinedHoverTextColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedHoverTextColorProperty, this.Implementation.OutlinedHoverTextColor);
                            break;
                        }
                                        case "OutlinedRestingElevation":
                        {
                            this.SetCurrentValue(XamButton.OutlinedRestingElevationProperty, this.Implementation.OutlinedRestingElevation);
                            break;
                        }
                                        case "OutlinedRippleColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedRippleColorProperty, this.Implementation.OutlinedRippleColor);
                            break;
                        }
                                        case "OutlinedTextColor":
                        {
                            this.SetCurrentValue(XamButton.OutlinedTextColorProperty, this.Implementation.OutlinedTextColor);
                            break;
                        }
                                        // The Raised cases are the last prefixed group, also 17
                                        // names, one member each.
                                        case "RaisedBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedBackgroundColorProperty, this.Implementation.RaisedBackgroundColor);
                            break;
                        }
                                        case "RaisedBorderColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedBorderColorProperty, this.Implementation.RaisedBorderColor);
                            break;
                        }
                                        case "RaisedBorderWidth":
                        {
                            this.SetCurrentValue(XamButton.RaisedBorderWidthProperty, this.Implementation.RaisedBorderWidth);
                            break;
                        }
                                        case "RaisedCornerRadius":
                        {
                            this.SetCurrentValue(XamButton.RaisedCornerRadiusProperty, this.Implementation.RaisedCornerRadius);
                            break;
                        }
                                        case "RaisedDisabledBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedDisabledBackgroundColorProperty, this.Implementation.RaisedDisabledBackgroundColor);
                            break;
                        }
                                        case "RaisedDisabledBorderColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedDisabledBorderColorProperty, this.Implementation.RaisedDisabledBorderColor);
                            break;
                        }
                                        case "RaisedDisabledElevation":
                        {
                            this.SetCurrentValue(XamButton.RaisedDisabledElevationProperty, this.Implementation.RaisedDisabledElevation);
                            break;
                        }
                                        case "RaisedDisabledTextColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedDisabledTextColorProperty, this.Implementation.RaisedDisabledTextColor);
                            break;
                        }
                                        case "RaisedFocusBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedFocusBackgroundColorProperty, this.Implementation.RaisedFocusBackgroundColor);
                            break;
                        }
                                        case "RaisedFocusElevation":
                        {
                            this.SetCurrentValue(XamButton.RaisedFocusElevationProperty, this.Implementation.RaisedFocusElevation);
                            break;
                        }
                                        case "RaisedFocusTextColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedFocusTextColorProperty, this.Implementation.RaisedFocusTextColor);
                            break;
                        }
                                        case "RaisedHoverBackgroundColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedHoverBackgroundColorProperty, this.Implementation.RaisedHoverBackgroundColor);
                            break;
                        }
                                        case "RaisedHoverElevation":
                        {
                            this.SetCurrentValue(XamButton.RaisedHoverElevationProperty, this.Implementation.RaisedHoverElevation);
                            break;
                        }
                                        case "RaisedHoverTextColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedHoverTextColorProperty, this.Implementation.RaisedHoverTextColor);
                            break;
                        }
                                        case "RaisedRestingElevation":
                        {
                            this.SetCurrentValue(XamButton.RaisedRestingElevationProperty, this.Implementation.RaisedRestingElevation);
                            break;
                        }
                                        case "RaisedRippleColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedRippleColorProperty, this.Implementation.RaisedRippleColor);
                            break;
                        }
                                        case "RaisedTextColor":
                        {
                            this.SetCurrentValue(XamButton.RaisedTextColorProperty, this.Implementation.RaisedTextColor);
                            break;
                        }
                                        // The three unprefixed values that close the switch,
                                        // RestingElevation, RippleColor and TextColor, each
                                        // refresh alone like every case before them.
                                        case "RestingElevation":
                        {
                            this.SetCurrentValue(XamButton.RestingElevationProperty, this.Implementation.RestingElevation);
                            break;
                        }
                                        case "RippleColor":
                        {
                            this.SetCurrentValue(XamButton.RippleColorProperty, this.Implementation.RippleColor);
                            break;
                        }
                                        case "TextColor":
                        {
                            this.SetCurrentValue(XamButton.TextColorProperty, this.Implementation.TextColor);
                            break;
                        }
                                        // One TextStyle change writes four properties. The four
                                        // FontUtil calls read the same TextStyle, so family, size,
                                        // weight and style are rewritten together even if only one
                                        // of them differs from before.
                                        case "TextStyle":
                        {
                            // These four lines repeat the refresh-block font lines with the same
                            // second arguments. If they drift apart, a TextStyle report and an
                            // empty-name refresh could give the button different fonts for the
                            // same TextStyle.
                            this.SetCurrentValue(XamButton.FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                            this.SetCurrentValue(XamButton.FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13));
                            this.SetCurrentValue(XamButton.FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                            this.SetCurrentValue(XamButton.FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                            break;
                        }
                }
            }
                // Notifications are raised only after the dependency property writes above. A
                // handler that reads the button's values during the event therefore sees the new
                // ones. The name is tested again because the first phase keeps no record of which
                // branch ran.
                if(string.IsNullOrEmpty(propertyName))
                {
                    // Both null and "" are forwarded as "". That is one notification instead of
                    // 148, and INotifyPropertyChanged listeners such as WPF bindings treat it as
                    // every property having changed.
                    this.OnPropertyChanged("");
                }
                else
                {
                    // For a non-empty name, this switch decides what to announce. It has no
                    // default case, so an unknown name produces no notification, just as the first
                    // switch wrote nothing for it.
                    switch (propertyName)
                    {
                        // TextStyle is not announced under its own name. The button announces the
                        // four font properties it rewrote instead, so a listener watching
                        // TextStyle on the button hears nothing from this path.
                        case "TextStyle":
                        {
                            this.OnPropertyChanged("FontFamily");
                            this.OnPropertyChanged("FontSize");
                            this.OnPropertyChanged("FontWeight");
                            this.OnPropertyChanged("FontStyle");
                            break;
                        }
                        // The labels from here to the end of the list cover exactly the 144 names
                        // the first switch handles besides TextStyle, in a different order; order
                        // has no effect on which label matches. A new property has to be added to
                        // the refresh block, the first switch and this list. If it is left out
                        // here, its value is still copied but no listener is told.
                        case "BaseTheme":
                        case "IsFocused":
                        case "MinHeight":
                        case "TextColor":
                        case "ActualAmbientShadowColor":
                        case "FlatFocusBackgroundColor":
                        case "FlatHoverBackgroundColor":
                        case "IconFocusBackgroundColor":
                        case "IconHoverBackgroundColor":
                        case "OutlinedRestingElevation":
                        case "ActualBackgroundColor":
                        case "FlatDisabledElevation":
                        case "FlatDisabledTextColor":
                        case "IconDisabledElevation":
                        case "IconDisabledTextColor":
                        case "RaisedBackgroundColor":
                        case "ActualBorderColor":
                        case "ActualBorderWidth":
                        case "ActualRippleColor":
                        case "ContentPaddingTop":
                        case "DisabledElevation":
                        case "DisabledTextColor":
                        case "FabFocusElevation":
                        case "FabFocusTextColor":
                        case "FabHoverElevation":
                        case "FabHoverTextColor":
                        case "OutlinedTextColor":
                        case "RaisedBorderColor":
                        case "RaisedBorderWidth":
                        case "RaisedRippleColor":
                        case "ActualCornerRadius":
                        case "ContentPaddingLeft":
                        case "DisableTransitions":
                        case "FabBackgroundColor":
                        case "FillAvailableSpace":
                        case "FlatFocusElevation":
                        case "FlatFocusTextColor":
                        case "FlatHoverElevation":
                        case "FlatHoverTextColor":
                        case "IconFocusElevation":
                        case "IconFocusTextColor":
                        case "IconHoverElevation":
                        case "IconHoverTextColor":
                        case "RaisedCornerRadius":
                        case "ActualDensity":
                        case "DisableRipple":
                        case "ElevationMode":
                        case "FlatTextColor":
                        case "IconTextColor":
                        case "ActualDisabledBackgroundColor":
                        case "RaisedDisabledBackgroundColor":
                        case "ActualDisabledBorderColor":
                        case "RaisedDisabledBorderColor":
                        case "ActualPenumbraShadowColor":
                        case "OutlinedDisabledElevation":
                        case "OutlinedDisabledTextColor":
                        case "ActualDisabledElevation":
                        case "ActualDisabledTextColor":
                        case "DisabledBackgroundColor":
                        case "FabFocusBackgroundColor":
                        case "FabHoverBackgroundColor":
                        case "FlatDisabledBorderColor":
                        case "IconDisabledBorderColor":
                        case "OutlinedBackgroundColor":
                        case "RaisedDisabledElevation":
                        case "RaisedDisabledTextColor":
                        case "ActualDisableRipple":
                        case "ActualElevationMode":
                        case "ContentPaddingRight":
                        case "DisabledBorderColor":
                        case "OutlinedBorderColor":
                        case "OutlinedBorderWidth":
                        case "FabRestingElevation":
                        case "FlatBackgroundColor":
                        case "IconBackgroundColor":
                        case "IsFocusStyleEnabled":
                        case "OutlinedRippleColor":
                        case "ActualFocusBackgroundColor":
                        case "ActualHoverBackgroundColor":
                        case "FabDisabledBackgroundColor":
                        case "RaisedFocusBackgroundColor":
                        case "RaisedHoverBackgroundColor":
                        case "ActualFocusElevation":
                        case "ActualFocusTextColor":
                        case "ActualHoverElevation":
                        case "ActualHoverTextColor":
                        case "OutlinedCornerRadius":
                        case "ContentPaddingBottom":
                        case "FabDisabledElevation":
                        case "FabDisabledTextColor":
                        case "FlatRestingElevation":
                        case "FocusBackgroundColor":
                        case "HoverBackgroundColor":
                        case "IconRestingElevation":
                        case "RaisedFocusElevation":
                        case "RaisedFocusTextColor":
                        case "RaisedHoverElevation":
                        case "RaisedHoverTextColor":
                        case "ActualRestingElevation":
                        case "RaisedRestingElevation":
                        case "ActualUmbraShadowColor":
                        case "FabDisabledBorderColor":
                        case "OutlinedFocusElevation":
                        case "OutlinedFocusTextColor":
                        case "OutlinedHoverElevation":
                        case "OutlinedHoverTextColor":
                        case "ActualTextColor":
                        case "BackgroundColor":
                        case "FabCornerRadius":
                        case "FlatBorderColor":
                        case "FlatBorderWidth":
                        case "FlatRippleColor":
                        case "IconBorderColor":
                        case "IconBorderWidth":
                        case "IconRippleColor":
                        case "RaisedTextColor":
                        case "BorderColor":
                        case "BorderWidth":
                        // DisplayType is announced under its own name even though its value was
                        // cast on the way in; the cast changes the type, not the name.
                        case "DisplayType":
                        case "RippleColor":
                        case "CornerRadius":
                        case "DisableHover":
                        case "FabTextColor":
                        case "Density":
                        case "IsHover":
                        case "DisablePointer":
                        case "FabBorderColor":
                        case "FabBorderWidth":
                        case "FabRippleColor":
                        case "FocusElevation":
                        case "FocusTextColor":
                        case "HoverElevation":
                        case "HoverTextColor":
                        case "FlatCornerRadius":
                        case "IconCornerRadius":
                        case "RestingElevation":
                        case "FlatDisabledBackgroundColor":
                        case "IconDisabledBackgroundColor":
                        case "OutlinedDisabledBorderColor":
                        // IsDisabled and MinWidth sit near the end of the list, but they are
                        // announced exactly like the labels above them.
                        case "IsDisabled":
                        case "MinWidth":
                        case "OutlinedDisabledBackgroundColor":
                        case "OutlinedFocusBackgroundColor":
                        case "OutlinedHoverBackgroundColor":
                        {
                            // Every name in the list is forwarded unchanged, so the announced name
                            // is the one Implementation reported. The property written in the
                            // first phase carries that same name, which lets a listener match the
                            // event to the updated property.
                            this.OnPropertyChanged(propertyName);
                            break;
                        }
                    }
                }
        }
    }
}
