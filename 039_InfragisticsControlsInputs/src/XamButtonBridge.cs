using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Infragistics.Controls.Theming;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Adapter between the shared component layer and a XamButton. One instance holds a single
    /// clicked handler and target, so a second AddHandler for Clicked replaces the stored pair
    /// while the control event stays subscribed once.
    /// </summary>
    internal class XamButtonBridge : Infragistics.Controls.NativeUIElementBridge
    {
        /// <summary>
        /// Adds an event handler to the component's native control or other resource.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="component">The Infragistics.NativeUIComponent instance.</param>
        /// <param name="ev">Event type.</param>
        /// <param name="handler">The handler which should be called in response to this event.</param>
        public override void AddHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {
            // The base registration runs first for every event type; only Clicked gets extra
            // wiring here.
            base.AddHandler(target, component, ev, handler);

            if (ev == NativeUIBuiltInEvents.Clicked)
            {
                // The cast throws InvalidCastException if the target is not a XamButton; every
                // member of this bridge assumes that type.
                var XamButton = (XamButton)target;

                // Create event handler and set to private fields.
                XamButton.Clicked -= XamButtonBridge_Clicked;
                XamButton.Clicked += XamButtonBridge_Clicked;
                // The handler must be a NativeUIButtonClickedEventHandler, otherwise the cast
                // throws after the control event is already subscribed.
                _clickedHandler = (NativeUIButtonClickedEventHandler)handler;
                // The component, not the control, is passed as sender so shared-layer code sees
                // its own object.
                _clickedHandlerTarget = component;
            }
        }

        /// <summary>
        /// Forwards a control click to the stored handler. The handler gets fresh empty event args,
        /// so no data from the control's ButtonClickEventArgs reaches it. After RemoveHandler
        /// clears the field, a late click is dropped.
        /// </summary>
        void XamButtonBridge_Clicked(object sender, ButtonClickEventArgs args)
        {
            // Execute the handler coming from the Ignite UI for Native code that will be executed from the internal component handler.
            if (this._clickedHandler != null)
            {
                // Create EventArgs to mimic new event-filled scenarios coming from the Native platforms.
                var eventArgs = new NativeUIButtonClickedEventArgs();
                // Invoke the Native code in the Context - represents the Native internal eventhandler.
                _clickedHandler(_clickedHandlerTarget, eventArgs);
            }
        }

        /// <summary>
        /// Returns a built-in property.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="property">Built-in property, identifying the set of values that can be returned</param>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            // Unknown properties fall through and return null, so callers must treat null as
            // unsupported rather than as a value.
            switch (property)
            {
                case NativeUIBuiltInProperties.Content:
                    return ((XamButton)target).Content;
                case NativeUIBuiltInProperties.Density:
                    var density = ((XamButton)target).Density;
                    // Medium is the fallback for any density value not listed below.
                    Infragistics.NativeUIDisplayDensity nativeUIDisplayDensity = Infragistics.NativeUIDisplayDensity.Medium;
                    switch (density)
                    {
                        case ControlDisplayDensity.Compact:
                            nativeUIDisplayDensity = Infragistics.NativeUIDisplayDensity.Compact;
                            break;
                        case ControlDisplayDensity.Comfortable:
                            nativeUIDisplayDensity = Infragistics.NativeUIDisplayDensity.Comfortable;
                            break;
                        case ControlDisplayDensity.Cozy:
                            nativeUIDisplayDensity = Infragistics.NativeUIDisplayDensity.Cozy;
                            break;
                        case ControlDisplayDensity.Low:
                            nativeUIDisplayDensity = Infragistics.NativeUIDisplayDensity.Low;
                            break;
                        case ControlDisplayDensity.Medium:
                            nativeUIDisplayDensity = Infragistics.NativeUIDisplayDensity.Medium;
                            break;
                        default:
                            break;
                    }
                    return nativeUIDisplayDensity;
                case NativeUIBuiltInProperties.ColorScheme:
                    return ((XamButton)target).BaseTheme;
                // Returns the value last passed to SetValue, which may be a NativeUIComponent,
                // rather than the control's Content. Before any set it is null.
                case NativeUIBuiltInProperties.ContentExportData:
                    return _content;
                case NativeUIBuiltInProperties.DisplayType:
                    var displayType = ((XamButton)target).DisplayType;
                    // Raised is the fallback for any display style not listed below.
                    var nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Raised;
                    switch (displayType)
                    {
                        case ButtonDisplayStyle.Fab:
                            nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Fab;
                            break;
                        case ButtonDisplayStyle.Flat:
                            nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Flat;
                            break;
                        case ButtonDisplayStyle.Icon:
                            nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Icon;
                            break;
                        case ButtonDisplayStyle.Outlined:
                            nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Outlined;
                            break;
                        case ButtonDisplayStyle.Raised:
                            nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Raised;
                            break;
                        default:
                            break;
                    }
                    return nativeDisplayType;
                case NativeUIBuiltInProperties.DisableRipple:
                    return ((XamButton)target).DisableRipple;
                case NativeUIBuiltInProperties.IsDisabled:
                    return ((XamButton)target).IsDisabled;
                case NativeUIBuiltInProperties.DisableHover:
                    return ((XamButton)target).DisableHover;
                case NativeUIBuiltInProperties.DisableFocusStyle:
                    // The control stores the opposite sense, so the flag is negated on read and on
                    // write in SetValue.
                    return !((XamButton)target).IsFocusStyleEnabled;
                case NativeUIBuiltInProperties.HoverColor:
                    return ((XamButton)target).HoverBackgroundColor;
                case NativeUIBuiltInProperties.ContentPadding:
                    // The four separate padding properties are packed into one Thickness as left,
                    // top, right, bottom; SetValue splits it the same way.
                    return new Thickness(((XamButton)target).ContentPaddingLeft, ((XamButton)target).ContentPaddingTop,
                        ((XamButton)target).ContentPaddingRight, ((XamButton)target).ContentPaddingBottom);
                case NativeUIBuiltInProperties.CornerRadius:
                    return ((XamButton)target).CornerRadius;
                case NativeUIBuiltInProperties.MinWidth:
                    return ((XamButton)target).MinWidth;
                case NativeUIBuiltInProperties.DisablePointerStyle:
                    return ((XamButton)target).DisablePointer;
                case NativeUIBuiltInProperties.BorderColor:
                    return ((XamButton)target).BorderColor;
                case NativeUIBuiltInProperties.Background:
                    return ((XamButton)target).BackgroundColor;
                default:
                    break;
            }

            return null;
        }

        /// <summary>
        /// Uses ExportVisualModel export method to export and return the Visual properties object.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        public override object ExportVisualData(object target)
        {
            // Unlike the group and checkbox bridges, no bounding rectangle is copied onto this
            // model.
            return ((XamButton)target).ExportVisualModel();
        }

        /// <summary>
        /// Removes an event handler to the component's native control or other resource object.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="component">The Infragistics.NativeUIComponent instance.</param>
        /// <param name="ev">Event type.</param>
        /// <param name="handler">The handler which should be called in response to this event.</param>
        public override void RemoveHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {
            // Unlike AddHandler, this does not call the base method.
            if (ev == NativeUIBuiltInEvents.Clicked)
            {
                var xamButton = (XamButton)target;

                // Remove event handler from respective xamButon event and internal fields.
                xamButton.Clicked -= new ButtonClickEventHandler(XamButtonBridge_Clicked);
                // Both fields are cleared whatever handler was passed, so removal does not check
                // that it matches the stored one.
                _clickedHandler = null;
                _clickedHandlerTarget = null;
            }
        }

        /// <summary>
        /// Sets or overrides a built-in property.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="property">Built-in property, identifying the set of values that can be set.</param>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            // Each case casts value unchecked, so a wrong type throws InvalidCastException and a
            // null value types throws NullReferenceException. Unknown properties are ignored.
            switch (property)
            {
                case NativeUIBuiltInProperties.Content:
                    ((XamButton)target).Content = value;
                    break;
                case NativeUIBuiltInProperties.Density:
                    // Unlisted incoming values leave Medium, so the control is always reset rather
                    // than left as it was.
                    var density = ControlDisplayDensity.Medium;
                    Infragistics.NativeUIDisplayDensity nativeUIDisplayDensity = (Infragistics.NativeUIDisplayDensity)value;
                    switch (nativeUIDisplayDensity)
                    {
                        case Infragistics.NativeUIDisplayDensity.Compact:
                            density = ControlDisplayDensity.Compact;
                            break;
                        case Infragistics.NativeUIDisplayDensity.Comfortable:
                            density = ControlDisplayDensity.Comfortable;
                            break;
                        case Infragistics.NativeUIDisplayDensity.Cozy:
                            density = ControlDisplayDensity.Cozy;
                            break;
                        case Infragistics.NativeUIDisplayDensity.Low:
                            density = ControlDisplayDensity.Low;
                            break;
                        case Infragistics.NativeUIDisplayDensity.Medium:
                            density = ControlDisplayDensity.Medium;
                            break;
                        default:
                            break;
                    }
                    ((XamButton)target).Density = density;
                    break;
                case NativeUIBuiltInProperties.ColorScheme:
                    ((XamButton)target).BaseTheme = (BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.ContentExportData:
                    // The raw value is kept so GetValue can hand back the component itself. The
                    // control only receives its native element, because a shared-layer component
                    // cannot be WPF content.
                    _content = value;
                    if (value is NativeUIComponent)
                        ((XamButton)target).Content = ((NativeUIComponent)value).NativeElement;
                    else
                        ((XamButton)target).Content = value;
                    break;
                case NativeUIBuiltInProperties.DisplayType:
                    var displayType = (Infragistics.NativeUIButtonDisplayType)value;
                    // Unlisted values change nothing, unlike density, which falls back to Medium.
                    switch (displayType)
                    {
                        case Infragistics.NativeUIButtonDisplayType.Fab:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Fab;
                            break;
                        case Infragistics.NativeUIButtonDisplayType.Flat:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Flat;
                            break;
                        case Infragistics.NativeUIButtonDisplayType.Icon:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Icon;
                            break;
                        case Infragistics.NativeUIButtonDisplayType.Outlined:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Outlined;
                            break;
                        case Infragistics.NativeUIButtonDisplayType.Raised:
                            ((XamButton)target).DisplayType = ButtonDisplayStyle.Raised;
                            break;
                        default:
                            break;
                    }
                    break;
                case NativeUIBuiltInProperties.DisableRipple:
                    ((XamButton)target).DisableRipple = (bool)value;
                    break;
                case NativeUIBuiltInProperties.IsDisabled:
                    ((XamButton)target).IsDisabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.DisableHover:
                    ((XamButton)target).DisableHover = (bool)value;
                    break;
                case NativeUIBuiltInProperties.DisableFocusStyle:
                    ((XamButton)target).IsFocusStyleEnabled = !(bool)value;
                    break;
                case NativeUIBuiltInProperties.HoverColor:
                    ((XamButton)target).HoverBackgroundColor = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.ContentPadding:
                    ((XamButton)target).ContentPaddingLeft = ((Thickness)value).Left;
                    ((XamButton)target).ContentPaddingTop = ((Thickness)value).Top;
                    ((XamButton)target).ContentPaddingRight = ((Thickness)value).Right;
                    ((XamButton)target).ContentPaddingBottom = ((Thickness)value).Bottom;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamButton)target).CornerRadius = (CornerRadius)value;
                    break;
                // FontInfo is applied piecewise. Each member, the family included, is applied
                // only when present, so missing ones keep their current values.
                case NativeUIBuiltInProperties.FontInfo:
                    var fontInfo = (FontInfo)value;
                    var xamButtonDM = (XamButton)target;
                    if (fontInfo.FontFamily != null)
                        ((XamButton)target).FontFamily = fontInfo.FontFamily;
                    if (fontInfo.FontSize != null)
                        ((XamButton)target).FontSize = (double)fontInfo.FontSize;
                    if (fontInfo.FontStretch != null)
                        ((Control)(XamButton)target).FontStretch = (FontStretch)fontInfo.FontStretch;
                    if (fontInfo.FontStyle != null)
                        ((XamButton)target).FontStyle = (FontStyle)fontInfo.FontStyle;
                    if (fontInfo.FontWeight != null)
                        ((XamButton)target).FontWeight = (FontWeight)fontInfo.FontWeight;
                    break;
                case NativeUIBuiltInProperties.MinWidth:
                    ((XamButton)target).MinWidth = (double)value;
                    break;
                case NativeUIBuiltInProperties.DisablePointerStyle:
                    ((XamButton)target).DisablePointer = (bool)value;
                    break;
                case NativeUIBuiltInProperties.BorderColor:
                    ((XamButton)target).BorderColor = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.Background:
                    ((XamButton)target).BackgroundColor = (Brush)value;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Sets the content horizontal alignment. If the target doesn't support content alignment, the property will not be set.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="value">The horizontal content alignment.</param>
        public override void SetHorizontalContentAlignment(object target, NativeUIComponentHorizontalAlignment value)
        {
            // Alignment is set on the inner Implementation element, not on the XamButton itself;
            // unlisted values are ignored.
            switch (value)
            {
                case NativeUIComponentHorizontalAlignment.Center:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Center;
                    break;
                case NativeUIComponentHorizontalAlignment.Left:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                    break;
                case NativeUIComponentHorizontalAlignment.Right:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Right;
                    break;
                case NativeUIComponentHorizontalAlignment.Stretch:
                    ((XamButton)target).Implementation.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Stretch;
                    break;
            }
        }

        /// <summary>
        /// Returns the horizontal content alignment value.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        public override NativeUIComponentHorizontalAlignment GetHorizontalContentAlignment(object target)
        {
            // Stretch is also returned for any value not matched above.
            var sysAlign = ((XamButton)target).Implementation.HorizontalContentAlignment;
            switch (sysAlign)
            {
                case System.Windows.HorizontalAlignment.Center:
                    return NativeUIComponentHorizontalAlignment.Center;
                case System.Windows.HorizontalAlignment.Left:
                    return NativeUIComponentHorizontalAlignment.Left;
                case System.Windows.HorizontalAlignment.Right:
                    return NativeUIComponentHorizontalAlignment.Right;
                default:
                    return NativeUIComponentHorizontalAlignment.Stretch;
            }
        }

        /// <summary>
        /// Sets the content vertical alignment. If the target doesn't support content alignment, the property will not be set.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="value">The vertical content alignment.</param>
        public override void SetVerticalContentAlignment(object target, NativeUIComponentVerticalAlignment value)
        {
            switch (value)
            {
                case NativeUIComponentVerticalAlignment.Bottom:
                    ((XamButton)target).Implementation.VerticalContentAlignment = System.Windows.VerticalAlignment.Bottom;
                    break;
                case NativeUIComponentVerticalAlignment.Center:
                    ((XamButton)target).Implementation.VerticalContentAlignment = System.Windows.VerticalAlignment.Center;
                    break;
                case NativeUIComponentVerticalAlignment.Stretch:
                    ((XamButton)target).Implementation.VerticalContentAlignment = System.Windows.VerticalAlignment.Stretch;
                    break;
                case NativeUIComponentVerticalAlignment.Top:
                    ((XamButton)target).Implementation.VerticalContentAlignment = System.Windows.VerticalAlignment.Top;
                    break;
            }
        }

        /// <summary>
        /// Returns the vertical content alignment value.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        public override NativeUIComponentVerticalAlignment GetVerticalContentAlignment(object target)
        {
            var sysAlign = ((XamButton)target).Implementation.VerticalContentAlignment;
            switch (sysAlign)
            {
                case System.Windows.VerticalAlignment.Bottom:
                    return NativeUIComponentVerticalAlignment.Bottom;
                case System.Windows.VerticalAlignment.Center:
                    return NativeUIComponentVerticalAlignment.Center;
                case System.Windows.VerticalAlignment.Top:
                    return NativeUIComponentVerticalAlignment.Top;
                default:
                    return NativeUIComponentVerticalAlignment.Stretch;
            }
        }

        #region Fields

        /// <summary>
        /// Holds the value last set through ContentExportData.
        /// </summary>
        private object _content;

        #endregion
        #region Membs

        #region Clicked

        // Internal equivalent of the Ignite UI for Context handler.
        private Infragistics.NativeUIButtonClickedEventHandler _clickedHandler;
        /// <summary>
        /// Holds the component passed as the sender when the stored click handler is invoked.
        /// </summary>
        private object _clickedHandlerTarget;

        #endregion
        #endregion
    }
}
