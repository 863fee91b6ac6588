/*
 * Adapts a XamButton to the generic NativeUI property and event interface. GetValue and SetValue
 * switch on a NativeUIBuiltInProperties key and translate each value between the NativeUI enums
 * and types and the button's own properties. AddHandler and RemoveHandler forward the button's
 * Clicked event to one stored NativeUI handler. Enum translations run in both directions, so any
 * member the switches list reads back through GetValue as the same NativeUI member that SetValue
 * wrote. The Content key keeps the caller's original object in a field, so it can be returned
 * unchanged even when the button holds something else. Content alignment goes through the button's
 * Implementation object, and ExportVisualData returns the button's own visual model.
 */
using Infragistics.Controls.Editors;
using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Windows.Controls;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Per-target state (the stored content and the click handler) lives in this bridge's own
    /// fields. Every target served by one instance therefore shares it, and a Content set or Click
    /// registration for a second button overwrites the first's.
    /// </summary>
    internal class XamButtonBridge : NativeUIElementBridge
    {
        /// <summary>
        /// Holds the last value passed to SetValue for Content, before any unwrapping, and GetValue
        /// returns it as is. Text writes the button's Content directly and leaves this field alone,
        /// so after a Text set, Content still reads back the older value, or null if Content was
        /// never set.
        /// </summary>
        object _content;

        /// <summary>
        /// Runs the base registration for every event first, then for Click also hooks the button's
        /// Clicked event. Removing before adding keeps exactly one subscription when AddHandler is
        /// called twice for Click, so one click never reaches the stored handler twice.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            base.AddHandler(target, component, ev, handler);

            if(ev == NativeUIBuiltInEvents.Click)
            {
                ((XamButton)target).Clicked -= XamButtonBridge_Clicked;
                ((XamButton)target).Clicked += XamButtonBridge_Clicked;
                // Only one handler is stored, so a later Click registration replaces the earlier
                // one instead of adding to it.
                _clickedHandler = (NativeUIButtonClickedEventHandler)handler;
                // The NativeUIComponent, not the XamButton, is kept as the sender the handler will
                // receive.
                _clickedHandlerTarget = component;
            }
        }
        /// <summary>
        /// Set by AddHandler for Click and cleared by RemoveHandler; while null, clicks are dropped
        /// by XamButtonBridge_Clicked.
        /// </summary>
        NativeUIButtonClickedEventHandler _clickedHandler;
        object _clickedHandlerTarget;

        /// <summary>
        /// Translates a native click into the NativeUI form: the handler gets the stored component
        /// as sender and a fresh args object, and nothing from ButtonClickEventArgs is copied
        /// across.
        /// </summary>
        private void XamButtonBridge_Clicked(object sender, ButtonClickEventArgs args)
        {
            if (_clickedHandler != null)
            {
                NativeUIButtonClickedEventArgs uargs = new NativeUIButtonClickedEventArgs();
                _clickedHandler(_clickedHandlerTarget, uargs);
            }
        }

        /// <summary>
        /// Reads one property from the target cast to XamButton; a target of another type throws
        /// InvalidCastException. Keys with no case return null here rather than going to the base
        /// bridge.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch(property)
            {
                case NativeUIBuiltInProperties.Text:
                    // Text returns what the button currently shows. After Content was set to a
                    // NativeUIComponent, that is the component's NativeElement, whereas the
                    // Content key returns the stored original.
                    return ((XamButton)target).Content;
                case NativeUIBuiltInProperties.Density:
                    switch(((XamButton)target).Density)
                    {
                        case Theming.Implementation.ControlDisplayDensity.Auto:
                            return NativeUIDisplayDensity.Auto;
                        case Theming.Implementation.ControlDisplayDensity.Minimal:
                            return NativeUIDisplayDensity.Minimal;
                        case Theming.Implementation.ControlDisplayDensity.Comfortable:
                            return NativeUIDisplayDensity.Comfortable;
                        case Theming.Implementation.ControlDisplayDensity.Cosy:
                            return NativeUIDisplayDensity.Cosy;
                        case Theming.Implementation.ControlDisplayDensity.Compact:
                            return NativeUIDisplayDensity.Compact;
                    }
                    // Densities outside the five listed members read as Minimal, while SetValue
                    // maps an unmatched NativeUI density to Auto.
                    return NativeUIDisplayDensity.Minimal;
                case NativeUIBuiltInProperties.BaseTheme:
                    return ((XamButton)target).BaseTheme;
                
                case NativeUIBuiltInProperties.Content:
                    return _content;
                case NativeUIBuiltInProperties.DisplayType:
                    
                    switch(((XamButton)target).DisplayType)
                    {
                        case ButtonDisplayStyle.Fab:
                            return NativeUIButtonDisplayType.Fab;
                        case ButtonDisplayStyle.Flat:
                            return NativeUIButtonDisplayType.Flat;
                        case ButtonDisplayStyle.Icon:
                            return NativeUIButtonDisplayType.Icon;
                        case ButtonDisplayStyle.Outlined:
                            return NativeUIButtonDisplayType.Outlined;
                        case ButtonDisplayStyle.Raised:
                            return NativeUIButtonDisplayType.Raised;
                    }
                    // Any display style not listed above reads back as Raised.
                    return NativeUIButtonDisplayType.Raised;
                case NativeUIBuiltInProperties.DisableRipple:
                    return ((XamButton)target).DisableRipple;
                case NativeUIBuiltInProperties.IsDisabled:
                    return ((XamButton)target).IsDisabled;
                case NativeUIBuiltInProperties.DisableHover:
                    return ((XamButton)target).DisableHover;
                case NativeUIBuiltInProperties.SuppressFocusStyle:
                    // The value is inverted, so a button with its focus style enabled reports
                    // SuppressFocusStyle as false.
                    return !((XamButton)target).IsFocusStyleEnabled;
                case NativeUIBuiltInProperties.HoverColor:
                    return ((XamButton)target).HoverBackgroundColor;
                case NativeUIBuiltInProperties.ContentMargin:
                    // The four content paddings are packed into one Thickness in Left, Top, Right,
                    // Bottom order. For example, paddings 4, 2, 4, 2 read as Thickness(4,2,4,2),
                    // and SetValue unpacks the same order.
                    return new Thickness(
                        ((XamButton)target).ContentPaddingLeft,
                        ((XamButton)target).ContentPaddingTop,
                        ((XamButton)target).ContentPaddingRight,
                        ((XamButton)target).ContentPaddingBottom
                        );
                    
                case NativeUIBuiltInProperties.CornerRadius:
                    return ((XamButton)target).CornerRadius;
                case NativeUIBuiltInProperties.MinWidth:
                    return ((XamButton)target).MinWidth;
                case NativeUIBuiltInProperties.DisablePointer:
                    return ((XamButton)target).DisablePointer;
                case NativeUIBuiltInProperties.BorderColor:
                    return ((XamButton)target).BorderColor;
                case NativeUIBuiltInProperties.BackgroundColor:
                    return ((XamButton)target).BackgroundColor;
            }
            // Null also answers properties this bridge can write but not read, such as FontInfo.
            return null;
        }

        /// <summary>
        /// Only Click is handled, and any other event leaves this method doing nothing. Removing a
        /// delegate that is not subscribed is a no-op for .NET events, so repeated calls do no
        /// harm.
        /// </summary>
        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if(ev == NativeUIBuiltInEvents.Click)
            {
                ((XamButton)target).Clicked -= XamButtonBridge_Clicked;
                _clickedHandler = null;
                _clickedHandlerTarget = null;
            }
        }

        /// <summary>
        /// Writes one property, unboxing value with a direct cast. A null value for a bool, double,
        /// enum or struct key throws NullReferenceException, and a wrongly typed value throws
        /// InvalidCastException. Keys with no case are ignored.
        /// </summary>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch(property)
            {
                // Text sets the shown content directly and does not touch the stored content, so
                // GetValue(Content) is unaffected.
                case NativeUIBuiltInProperties.Text:
                    ((XamButton)target).Content = value;
                    break;
                case NativeUIBuiltInProperties.Density:
                    {
                        // Starts at Auto, so any NativeUI density not matched below ends up as
                        // Auto.
                        var density = Theming.Implementation.ControlDisplayDensity.Auto;
                        var uid = (NativeUIDisplayDensity)value;
                        switch (uid)
                        {
                            case NativeUIDisplayDensity.Comfortable:
                                density = Theming.Implementation.ControlDisplayDensity.Comfortable;
                                break;
                            case NativeUIDisplayDensity.Cosy:
                                density = Theming.Implementation.ControlDisplayDensity.Cosy;
                                break;
                            case NativeUIDisplayDensity.Compact:
                                density = Theming.Implementation.ControlDisplayDensity.Compact;
                                break;
                            case NativeUIDisplayDensity.Minimal:
                                density = Theming.Implementation.ControlDisplayDensity.Minimal;
                                break;
                            case NativeUIDisplayDensity.Auto:
                                density = Theming.Implementation.ControlDisplayDensity.Auto;
                                break;
                        }
                        ((XamButton)target).Density  = density;
                    }
                    break;
                case NativeUIBuiltInProperties.BaseTheme:
                    ((XamButton)target).BaseTheme = (Theming.Implementation.BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.DisplayType:
                    {
                        // A NativeUI display type not listed below leaves the button's current
                        // DisplayType unchanged.
                        var displayType = (NativeUIButtonDisplayType)value;
                        switch (displayType)
                        {
                            case NativeUIButtonDisplayType.Fab:
                                ((XamButton)target).DisplayType = ButtonDisplayStyle.Fab;
                                break;
                            case NativeUIButtonDisplayType.Flat:
                                ((XamButton)target).DisplayType = ButtonDisplayStyle.Flat;
                                break;
                            case NativeUIButtonDisplayType.Icon:
                                ((XamButton)target).DisplayType = ButtonDisplayStyle.Icon;
                                break;
                            case NativeUIButtonDisplayType.Outlined:
                                ((XamButton)target).DisplayType = ButtonDisplayStyle.Outlined;
                                break;
                            case NativeUIButtonDisplayType.Raised:
                                ((XamButton)target).DisplayType = ButtonDisplayStyle.Raised;
                                break;
                        }
                    }
                    break;
                case NativeUIBuiltInProperties.DisableRipple:
                    ((XamButton)target).DisableRipple = (bool)value;
                    break;
                case NativeUIBuiltInProperties.DisableHover:
                    ((XamButton)target).DisableHover = (bool)value;
                    break;
                case NativeUIBuiltInProperties.SuppressFocusStyle:
                    ((XamButton)target).IsFocusStyleEnabled = !((bool)value);
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamButton)target).CornerRadius = (System.Windows.CornerRadius)value;
                    break;
                case NativeUIBuiltInProperties.FontInfo:
                    {
                        var ii = (Infragistics.FontInfo)value;
                        var ctl = (XamButton)target;
                        // Each font part, the family included, is applied only when it has a
                        // value, so missing parts keep what the control already has.
                        if (ii.FontFamily != null)
                        {
                            ctl.FontFamily = ii.FontFamily;
                        }
                        if (ii.FontSize != null)
                        {
                            // The font parts are nullable, so each .Value is read only after its
                            // null check.
                            ctl.FontSize = ii.FontSize.Value;
                        }
                        if (ii.FontStretch != null)
                        {
                            ctl.FontStretch = ii.FontStretch.Value;
                        }
                        if (ii.FontStyle != null)
                        {
                            ctl.FontStyle = ii.FontStyle.Value;
                        }
                        if (ii.FontWeight != null)
                        {
                            ctl.FontWeight = ii.FontWeight.Value;
                        }
                    }
                    break;
                case NativeUIBuiltInProperties.Content:
                    // The raw value is stored first, so GetValue(Content) returns exactly what was
                    // passed. For a NativeUIComponent the button receives its NativeElement rather
                    // than the wrapper, and any other object, null included, is assigned as is.
                    _content = value;
                    if (value is NativeUIComponent)
                    {
                        ((XamButton)target).Content = ((NativeUIComponent)value).NativeElement;
                    }
                    else
                    {
                        ((XamButton)target).Content = value;
                    }
                    break;
                case NativeUIBuiltInProperties.IsDisabled:
                    ((XamButton)target).IsDisabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.HoverColor:
                    ((XamButton)target).HoverBackgroundColor = (System.Windows.Media.Brush)value;
                    break;
                case NativeUIBuiltInProperties.ContentMargin:
                    {
                        // Each side of the Thickness maps onto one padding property. For example,
                        // Thickness(8,0,8,0) gives left and right padding 8 and no top or bottom
                        // padding.
                        var tcm = (Thickness)value;
                        ((XamButton)target).ContentPaddingLeft = tcm.Left;
                        ((XamButton)target).ContentPaddingTop = tcm.Top;
                        ((XamButton)target).ContentPaddingRight = tcm.Right;
                        ((XamButton)target).ContentPaddingBottom = tcm.Bottom;
                    }
                    break;
                case NativeUIBuiltInProperties.MinWidth:
                    ((XamButton)target).MinWidth = (Double)value;
                    break;
                case NativeUIBuiltInProperties.DisablePointer:
                    ((XamButton)target).DisablePointer = (bool)value;
                    break;
                case NativeUIBuiltInProperties.BorderColor:
                    ((XamButton)target).BorderColor = (System.Windows.Media.Brush)value;
                    break;
                case NativeUIBuiltInProperties.BackgroundColor:
                    ((XamButton)target).BackgroundColor = (System.Windows.Media.Brush)value;
                    break;
            }
        }

      

        /// <summary>
        /// Content alignment is written to the button's Implementation object, not to the XamButton
        /// itself. Values that match no case fall to default and leave the alignment unchanged.
        /// </summary>
        public override void SetHorizontalContentAlignment(object target, NativeUIComponentHorizontalAlignment value)
        {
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
                default:
                    break;
            }
        }

        public override NativeUIComponentHorizontalAlignment GetHorizontalContentAlignment(object target)
        {
            // Any alignment not listed, Stretch itself included, reads back as Stretch.
            switch(((XamButton)target).Implementation.HorizontalContentAlignment)
            {
                case HorizontalAlignment.Center:
                    return NativeUIComponentHorizontalAlignment.Center;
                case HorizontalAlignment.Left:
                    return NativeUIComponentHorizontalAlignment.Left;
                case HorizontalAlignment.Right:
                    return NativeUIComponentHorizontalAlignment.Right;
                default:
                    return NativeUIComponentHorizontalAlignment.Stretch;
            }

            
        }

        /// <summary>
        /// Like the horizontal setter, this writes to Implementation, and an unmatched value leaves
        /// the current alignment in place.
        /// </summary>
        public override void SetVerticalContentAlignment(object target, NativeUIComponentVerticalAlignment value)
        {
            switch(value)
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
                default:
                    break;
            }
        }

        public override NativeUIComponentVerticalAlignment GetVerticalContentAlignment(object target)
        {
            // Any vertical alignment not listed, Stretch included, reads back as Stretch.
            switch (((XamButton)target).Implementation.VerticalContentAlignment)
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

        /// <summary>
        /// Returns the button's visual model as is. Unlike the group and checkbox bridges, no
        /// bounding rectangle is written onto it here.
        /// </summary>
        public override object ExportVisualData(object target)
        {
            
            var b = ((XamButton)target).ExportVisualModel();
            
            return b;
        }
    }
}
