/*
 * Adapts a XamButtonGroup to the shared native UI component layer by translating built-in property
 * reads and writes between the shared enums and the control's own, and by forwarding the control's
 * SelectionChanged event to one stored handler. AddHandler subscribes the control event and stores
 * the handler with its component; the event callback then builds shared event args holding the
 * selected indices and calls that handler with the component as sender. The button methods change
 * _buttons and the control's Buttons collection at the same index, so GetButtonAt can answer from
 * the list alone. The two stay aligned only if every change goes through these methods.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Infragistics.Controls.Theming;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// One instance holds a single selection handler and target, so a second AddHandler for
    /// SelectionChanged replaces the stored pair while the control event stays subscribed once.
    /// </summary>
    internal class XamButtonGroupBridge : Infragistics.Controls.NativeUIElementBridge, INativeUIButtonGroupBridge
    {
        #region Members

        /// <summary>
        /// Adds an event handler to the component's native control or other resource.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="component">The Infragistics.NativeUIComponent instance.</param>
        /// <param name="ev">Event type.</param>
        /// <param name="handler">The handler which should be called in response to this event.</param>
        public override void AddHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {
            // The base class sees every event first; only SelectionChanged gets extra wiring here.
            base.AddHandler(target, component, ev, handler);

            if (ev == NativeUIBuiltInEvents.SelectionChanged)
            {
                var XamButtonGroup = (XamButtonGroup)target;

                // Create event handler and set to private fields.
                XamButtonGroup.SelectionChanged -= XamButtonGroupBridge_SelectionChanged;
                // The removal just before this line keeps at most one subscription of this
                // bridge's method, so repeated AddHandler calls do not make one selection change
                // fire the handler twice.
                XamButtonGroup.SelectionChanged += XamButtonGroupBridge_SelectionChanged;
                // The cast throws InvalidCastException for any other delegate type; a later call
                // overwrites this field, so only the most recently added handler is invoked.
                _selectionChangedHandler = (NativeUIButtonGroupSelectionChangedEventHandler)handler;
                // The component, not the XamButtonGroup, is what the handler later receives as its
                // sender.
                _selectionChangedTarget = component;
            }
        }

        /// <summary>
        /// Removes an event handler to the component's native control or other resource object.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="component">The Infragistics.NativeUIComponent instance.</param>
        /// <param name="ev">Event type.</param>
        /// <param name="handler">The handler which should be called in response to this event.</param>
        public override void RemoveHandler(object target, Infragistics.NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            // The handler argument is not compared with the stored one; whatever pair is stored is
            // cleared.
            if (ev == NativeUIBuiltInEvents.SelectionChanged)
            {
                var xamButtonGroup = (XamButtonGroup)target;

                // Remove event handler from respective xamButon event and internal fields.
                xamButtonGroup.SelectionChanged -= new ButtonGroupSelectionChangedEventHandler(XamButtonGroupBridge_SelectionChanged);
                // With both fields null, a pending callback does nothing because of the null check
                // in the event method.
                _selectionChangedHandler = null;
                _selectionChangedTarget = null;
            }
        }

        /// <summary>
        /// Runs on the control's SelectionChanged and does nothing when no handler is stored.
        /// </summary>
        private void XamButtonGroupBridge_SelectionChanged(object sender, ButtonGroupSelectionChangedEventArgs args)
        {
            // Execute the handler coming from the Ignite UI for Native code that will be executed from the internal component handler.
            if (this._selectionChangedHandler != null)
            {
                // Create EventArgs to mimic new event-filled scenarios coming from the Native platforms.
                var eventArgs = new NativeUIButtonGroupSelectionChangedEventArgs();
                // The as-cast yields null when SelectedIndices is not an int array, so
                // SelectedIndexes can be null.
                int[] selectedIndices = (((XamButtonGroup)sender).SelectedIndices) as int[];
                eventArgs.SelectedIndexes = selectedIndices;
                // Invoke the Native code in the Context - represents the Native internal eventhandler.
                _selectionChangedHandler(_selectionChangedTarget, eventArgs);
            }
        }

        /// <summary>
        /// Returns null for any property without a case, and converts density and display type
        /// between the control's enums and the shared ones.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Density:
                    var density = ((XamButtonGroup)target).Density;
                    // Medium is the fallback, so a control density with no matching case is
                    // reported as Medium.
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
                    return ((XamButtonGroup)target).BaseTheme;
                case NativeUIBuiltInProperties.Selected:
                    // The control's own indices array is returned as is, not a copy made here.
                    return ((XamButtonGroup)target).SelectedIndices;
                case NativeUIBuiltInProperties.DisplayType:
                    var displayType = ((XamButtonGroup)target).DisplayType;
                    // Declared as object because the fallback is NativeUIButtonDisplayType.Raised
                    // while the matched cases give NativeUIButtonGroupDisplayType values; any
                    // style other than Flat or Outlined returns that Raised value.
                    object nativeDisplayType = Infragistics.NativeUIButtonDisplayType.Raised;
                    switch (displayType)
                    {
                        case ButtonGroupDisplayStyle.Flat:
                            nativeDisplayType = NativeUIButtonGroupDisplayType.flat;
                            break;
                        case ButtonGroupDisplayStyle.Outlined:
                            nativeDisplayType = NativeUIButtonGroupDisplayType.outlined;
                            break;
                        default:
                            break;
                    }
                    return nativeDisplayType;
                case NativeUIBuiltInProperties.IsDisabled:
                    return ((XamButtonGroup)target).IsDisabled;
                case NativeUIBuiltInProperties.HoverColor:
                    return ((XamButtonGroup)target).ItemHoverBackgroundColor;
                case NativeUIBuiltInProperties.CornerRadius:
                    // This is the single number SetValue stores from a CornerRadius, not a
                    // CornerRadius struct.
                    return ((XamButtonGroup)target).ItemCornerRadius;
                case NativeUIBuiltInProperties.ItemBorderColor:
                    return ((XamButtonGroup)target).ItemBorderColor;
                default:
                    break;
            }

            // Reached only through the default case.
            return null;
        }

        /// <summary>
        /// Each case casts value to the type its property expects, so a value of the wrong type
        /// throws InvalidCastException; properties without a case are ignored.
        /// </summary>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Density:
                    // A shared density with no matching case sets the control to Medium.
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
                    ((XamButtonGroup)target).Density = density;
                    break;
                case NativeUIBuiltInProperties.ColorScheme:
                    ((XamButtonGroup)target).BaseTheme = (BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.Selected:
                    ((XamButtonGroup)target).SelectedIndices = (int[])value;
                    break;
                case NativeUIBuiltInProperties.DisplayType:
                    // Values other than flat and outlined leave the control's DisplayType
                    // unchanged.
                    var displayType = (NativeUIButtonGroupDisplayType)value;
                    switch (displayType)
                    {
                        case NativeUIButtonGroupDisplayType.flat:
                            ((XamButtonGroup)target).DisplayType = ButtonGroupDisplayStyle.Flat;
                            break;
                        case NativeUIButtonGroupDisplayType.outlined:
                            ((XamButtonGroup)target).DisplayType = ButtonGroupDisplayStyle.Outlined;
                            break;
                        default:
                            break;
                    }
                    break;
                case NativeUIBuiltInProperties.IsDisabled:
                    ((XamButtonGroup)target).IsDisabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.HoverColor:
                    ((XamButtonGroup)target).ItemHoverBackgroundColor = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamButtonGroup)target).ItemCornerRadius = ((CornerRadius)value).TopRight;
                    break;
                case NativeUIBuiltInProperties.FontInfo:
                    // FontInfo is applied piecewise: each null member is skipped, so the control
                    // keeps its current value for it.
                    var fontInfo = (FontInfo)value;
                    var xamButtonGroupDM = (XamButtonGroup)target;
                    if (fontInfo.FontFamily != null)
                        ((XamButtonGroup)target).FontFamily = fontInfo.FontFamily;
                    if (fontInfo.FontSize != null)
                        ((XamButtonGroup)target).FontSize = (double)fontInfo.FontSize;
                    if (fontInfo.FontStretch != null)
                        ((XamButtonGroup)target).FontStretch = (FontStretch)fontInfo.FontStretch;
                    if (fontInfo.FontStyle != null)
                        ((XamButtonGroup)target).FontStyle = (FontStyle)fontInfo.FontStyle;
                    if (fontInfo.FontWeight != null)
                        ((XamButtonGroup)target).FontWeight = (FontWeight)fontInfo.FontWeight;
                    break;
                case NativeUIBuiltInProperties.ItemBorderColor:
                    ((XamButtonGroup)target).ItemBorderColor = (Brush)value;
                    break;
                default:
                    break;
            }
        }

        #region Public API
        /// <summary>
        /// Appends the wrapper to the list and its native element to the control; the cast throws
        /// if NativeElement is not a XamButton.
        /// </summary>
        public void AddButton(object target, NativeUIButton button)
        {
            this._buttons.Add(button);
            ((XamButtonGroup)target).Buttons.Add((XamButton)button.NativeElement);
        }

        /// <summary>
        /// Replaces the entry at index in both collections; an index outside the list makes the
        /// list indexer throw before the control is touched.
        /// </summary>
        public void UpdateButton(object target, int index, NativeUIButton button)
        {
            this._buttons[index] = button;
            ((XamButtonGroup)target).Buttons[index] = (XamButton)button.NativeElement;
        }

        /// <summary>
        /// Inserts at the same index in both collections; an index equal to the count appends.
        /// </summary>
        public void InsertButton(object target, int index, NativeUIButton button)
        {
            this._buttons.Insert(index, button);
            ((XamButtonGroup)target).Buttons.Insert(index, (XamButton)button.NativeElement);
        }
        /// <summary>
        /// The list entry goes first, so an out-of-range index throws before the control's
        /// collection changes.
        /// </summary>
        public void RemoveButton(object target, int index)
        {
            this._buttons.RemoveAt(index);
            ((XamButtonGroup)target).Buttons.RemoveAt(index);
        }

        /// <summary>
        /// Answers from the list only; a button added straight to the control's Buttons is not seen
        /// here.
        /// </summary>
        public NativeUIButton GetButtonAt(object target, int index)
        {
            return this._buttons[index];
        }

        /// <summary>
        /// Sets an empty array rather than null to clear the selection.
        /// </summary>
        public void ClearSelection(object target)
        {
            ((XamButtonGroup)target).SelectedIndices = new int[] { };
        }

        /// <summary>
        /// Uses ExportVisualModel export method to export and return the Visual properties object.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        public override object ExportVisualData(object target)
        {
            // The control's model is filled in with position and size from GetBoundingRect before
            // it is returned.
            var model = ((XamButtonGroup)target).ExportVisualModel();
            Rect rect = this.GetBoundingRect(target);
            model.Left = rect.Left;
            model.Top = rect.Top;
            model.Width = rect.Width;
            model.Height = rect.Height;
            return model;
        }

        #endregion

        /// <summary>
        /// Wrappers kept in the same order as the control's Buttons, so an index means the same
        /// button in both.
        /// </summary>
        List<NativeUIButton> _buttons = new List<NativeUIButton>();

        #region
        // Internal equivalent of the Ignite UI for Context handler.
        private Infragistics.NativeUIButtonGroupSelectionChangedEventHandler _selectionChangedHandler;
        /// <summary>
        /// The component passed to AddHandler, handed back as the sender when the stored handler
        /// runs.
        /// </summary>
        private object _selectionChangedTarget;

        #endregion

        #endregion Membs
    }
}
