/*
 * Routes each property change on the button widget to the refresh work that change needs.
 * PropertyUpdatedOverride switches on the changed property's name. Style inputs (the generic ones
 * and their Raised, Flat, Outlined, Fab and Icon variants) rebuild the theme through
 * UpdateButtonTheme. Changes to computed Actual* values redraw through UpdateButton and View
 * calls. Layout and alignment settings go straight to the View. Some cases assign derived values,
 * ActualDisableRipple and ActualDensity, which have their own cases further down. CombineRadius
 * merges a corner radius with a fallback one corner at a time, treating NaN as unset.
 */
using Infragistics.Shared;
using System.ComponentModel;
using Infragistics.Controls.Themes;
using Infragistics.Controls.Input;
using System.Windows;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Theming.Implementation;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Inputs;

namespace Infragistics.Controls.Inputs.Implementation
{
    #region Button
    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region SupportingMethods
        /// <summary>
        /// Method that is called when a property on the widget is changed
        /// </summary>
        /// <param name="propertyName">Property name</param>
        /// <param name="oldValue">Old value</param>
        /// <param name="newValue">New value</param>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            // Matching is by exact, case-sensitive name, so each literal and constant must equal
            // the name passed in. A name with no case falls through the switch and does nothing.
            switch (propertyName)
            {
                // Every themable input lands here, including ElevationMode. These only feed the
                // theme calculation, so rebuilding the theme is the one step needed and the View
                // is not called directly.
                case "CornerRadius":
                case "BorderColor":
                case "RestingElevation":
                case "HoverElevation":
                case "FocusElevation":
                case "RippleColor":
                case "BorderWidth":
                case "BackgroundColor":
                case "DisabledBackgroundColor":
                case "DisabledBorderColor":
                case "DisabledTextColor":
                case "DisabledElevation":
                case "HoverBackgroundColor":
                case "FocusTextColor":
                case "TextColor":
                case "HoverTextColor":
                case "FocusBackgroundColor":
                case RaisedBorderColorPropertyName:
                case RaisedRestingElevationPropertyName:
                case RaisedFocusElevationPropertyName:
                case RaisedHoverElevationPropertyName:
                case RaisedRippleColorPropertyName:
                case RaisedBorderWidthPropertyName:
                case RaisedBackgroundColorPropertyName:
                case RaisedDisabledBackgroundColorPropertyName:
                case RaisedDisabledBorderColorPropertyName:
                case RaisedDisabledTextColorPropertyName:
                case RaisedDisabledElevationPropertyName:
                case RaisedHoverBackgroundColorPropertyName:
                case RaisedCornerRadiusPropertyName:
                case RaisedFocusBackgroundColorPropertyName:
                case RaisedFocusTextColorPropertyName:
                case RaisedTextColorPropertyName:
                case RaisedHoverTextColorPropertyName:
                case FlatBorderColorPropertyName:
                case FlatRestingElevationPropertyName:
                case FlatFocusElevationPropertyName:
                case FlatHoverElevationPropertyName:
                case FlatRippleColorPropertyName:
                case FlatBorderWidthPropertyName:
                case FlatBackgroundColorPropertyName:
                case FlatDisabledBackgroundColorPropertyName:
                case FlatDisabledBorderColorPropertyName:
                case FlatDisabledTextColorPropertyName:
                case FlatDisabledElevationPropertyName:
                case FlatHoverBackgroundColorPropertyName:
                case FlatCornerRadiusPropertyName:
                case FlatFocusBackgroundColorPropertyName:
                case FlatFocusTextColorPropertyName:
                case FlatTextColorPropertyName:
                case FlatHoverTextColorPropertyName:
                case OutlinedRippleColorPropertyName:
                case OutlinedRestingElevationPropertyName:
                case OutlinedFocusElevationPropertyName:
                case OutlinedHoverElevationPropertyName:
                case OutlinedBorderColorPropertyName:
                case OutlinedBorderWidthPropertyName:
                case OutlinedBackgroundColorPropertyName:
                case OutlinedDisabledBackgroundColorPropertyName:
                case OutlinedDisabledBorderColorPropertyName:
                case OutlinedDisabledTextColorPropertyName:
                case OutlinedDisabledElevationPropertyName:
                case OutlinedHoverBackgroundColorPropertyName:
                case OutlinedCornerRadiusPropertyName:
                case OutlinedFocusBackgroundColorPropertyName:
                case OutlinedFocusTextColorPropertyName:
                case OutlinedTextColorPropertyName:
                case OutlinedHoverTextColorPropertyName:
                case FabBorderColorPropertyName:
                case FabRippleColorPropertyName:
                case FabRestingElevationPropertyName:
                case FabFocusElevationPropertyName:
                case FabHoverElevationPropertyName:
                case FabBorderWidthPropertyName:
                case FabBackgroundColorPropertyName:
                case FabDisabledBackgroundColorPropertyName:
                case FabDisabledBorderColorPropertyName:
                case FabDisabledTextColorPropertyName:
                case FabDisabledElevationPropertyName:
                case FabHoverBackgroundColorPropertyName:
                case FabCornerRadiusPropertyName:
                case FabFocusBackgroundColorPropertyName:
                case FabFocusTextColorPropertyName:
                case FabTextColorPropertyName:
                case FabHoverTextColorPropertyName:
                case IconRestingElevationPropertyName:
                case IconFocusElevationPropertyName:
                case IconHoverElevationPropertyName:
                case IconBorderColorPropertyName:
                case IconRippleColorPropertyName:
                case IconBorderWidthPropertyName:
                case IconBackgroundColorPropertyName:
                case IconDisabledBackgroundColorPropertyName:
                case IconDisabledBorderColorPropertyName:
                case IconDisabledTextColorPropertyName:
                case IconDisabledElevationPropertyName:
                case IconHoverBackgroundColorPropertyName:
                case IconCornerRadiusPropertyName:
                case IconFocusBackgroundColorPropertyName:
                case IconFocusTextColorPropertyName:
                case IconTextColorPropertyName:
                case IconHoverTextColorPropertyName:
                case "ElevationMode":
                    UpdateButtonTheme();
                    break;

                // A Default base theme resolves to Material before defaults are loaded, so this
                // path never passes Default to UpdateDefaults. The theme is rebuilt only after
                // UpdateDefaults has run for the resolved theme.
                case BaseThemePropertyName:
                    UpdateDefaults(BaseTheme == BaseControlTheme.Default ? BaseControlTheme.Material : BaseTheme);
                    UpdateButtonTheme();
                    break;

                // The ripple is off whenever the button is disabled, whatever DisableRipple says.
                // For example, IsDisabled true and DisableRipple false gives ActualDisableRipple
                // true. The order is: theme rebuild, then the View's disabled-state hook, then a
                // redraw.
                case IsDisabledPropertyName:
                    ActualDisableRipple = IsDisabled || DisableRipple;
                    UpdateButtonTheme();
                    View.OnIsDisabledChanged();
                    UpdateButton();
                    break;

                // This uses the same formula as the IsDisabled case, so both inputs always agree.
                // Clearing DisableRipple on a disabled button still leaves ActualDisableRipple
                // true.
                case DisableRipplePropertyName:
                    ActualDisableRipple = IsDisabled || DisableRipple;
                    UpdateButtonTheme();
                    break;

                // Text style and hover suppression change only how the button is drawn, so a
                // redraw is enough.
                case TextStylePropertyName:
                case DisableHoverPropertyName:
                    UpdateButton();
                    break;

                // ActualDisableRipple is the value assigned in the IsDisabled and DisableRipple
                // cases above. Only this case forwards ripple state to the View.
                case ActualDisableRipplePropertyName:
                    View.OnDisableRippleChanged();
                    break;

                // These resolved colors, elevation and elevation mode are already computed.
                // Applying them needs only a redraw, not another theme rebuild.
                case ActualBackgroundColorPropertyName:
                case ActualDisabledBackgroundColorPropertyName:
                case ActualDisabledBorderColorPropertyName:
                case ActualDisabledTextColorPropertyName:
                case ActualDisabledElevationPropertyName:
                case ActualHoverBackgroundColorPropertyName:
                case ActualBorderColorPropertyName:
                case ActualFocusTextColorPropertyName:
                case ActualTextColorPropertyName:
                case ActualHoverTextColorPropertyName:
                case ActualElevationModePropertyName:
                    UpdateButton();
                    break;

                // A Default density resolves to Comfortable, while any other value passes through.
                // For example, Default gives Comfortable and Compact stays Compact. Defaults are
                // then reloaded with the same Default-to-Material theme mapping as the BaseTheme
                // case, and the theme is rebuilt.
                case DensityPropertyName:
                    ActualDensity = Density == ControlDisplayDensity.Default ? ControlDisplayDensity.Comfortable : Density;
                    UpdateDefaults(BaseTheme == BaseControlTheme.Default ? BaseControlTheme.Material : BaseTheme);
                    UpdateButtonTheme();
                    break;

                case ActualDensityPropertyName:
                case ActualBorderWidthPropertyName:
                case ActualCornerRadiusPropertyName:
                    // In Icon display mode the icon's corner radius is recomputed first, so the
                    // size update and redraw below work from the current radius. Other display
                    // types skip that step.
                    if (DisplayType == ButtonDisplayStyle.Icon)
                        UpdateActualIconCornerRadius();
                    View.UpdateSize();
                    UpdateButton();
                    break;

                // Switching display type changes size, theme and drawing, in that order: size,
                // then theme rebuild, then redraw.
                case DisplayTypePropertyName:
                    View.UpdateSize();
                    UpdateButtonTheme();
                    UpdateButton();
                    break;

                // Padding and fill settings affect only layout, so only the View's size is
                // recalculated.
                case ContentPaddingLeftPropertyName:
                case ContentPaddingTopPropertyName:
                case ContentPaddingRightPropertyName:
                case ContentPaddingBottomPropertyName:
                case FillAvailableSpacePropertyName:
                    View.UpdateSize();
                    break;

                // Alignment affects only content placement within the View, not size or theme.
                case HorizontalContentAlignmentPropertyName:
                case VerticalContentAlignmentPropertyName:
                    View.UpdateContentAlignment();
                    break;

                // The pointer setting is applied to the View's native button and nothing else is
                // refreshed.
                case DisablePointerPropertyName:
                    View.UpdateNativeButton();
                    break;

                // The new minimum is pushed to the View before the size update, so the size is
                // computed against it.
                case MinWidthPropertyName:
                    View.UpdateMinWidth(MinWidth);
                    View.UpdateSize();
                    break;

                // This mirrors the MinWidth case: the minimum height is applied first, then the
                // size is recalculated.
                case MinHeightPropertyName:
                    View.UpdateMinHeight(MinHeight);
                    View.UpdateSize();
                    break;
            }
        }

        /// <summary>
        /// Fills each unset corner of radius from defaultRadius, where unset means NaN, and keeps
        /// every set corner as given. Each of the four corners is decided on its own.
        /// </summary>
        private CornerRadius CombineRadius(CornerRadius radius, CornerRadius defaultRadius)
        {
            // The arguments run TopLeft, TopRight, BottomRight, BottomLeft. For example, radius
            // (NaN, 4, 4, NaN) with default (2, 2, 2, 2) yields (2, 4, 4, 2). If both values for a
            // corner are NaN, that corner stays NaN.
            return new CornerRadius
            (
                !double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
                !double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
                !double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
                !double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft
            );
        }

        #endregion
    }
    #endregion // Button
}
