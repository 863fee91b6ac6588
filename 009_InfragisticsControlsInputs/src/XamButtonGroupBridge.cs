/*
 * Adapts a XamButtonGroup to the NativeUI bridge interface. GetValue and SetValue translate
 * group-level properties such as density, display type, selection and item styling, and the
 * SelectionChanged event is forwarded to one stored NativeUI handler. The
 * INativeUIButtonGroupBridge methods manage the child buttons, which are kept twice: as
 * NativeUIButton wrappers in _buttons and as their native XamButtons in the group's Buttons
 * collection. Add, insert, update and remove change both at the same index, so GetButtonAt can
 * return the wrapper for a position. Exported visual data is the group's own model with its
 * on-screen bounds written in.
 */
using Infragistics.Controls.Editors;
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Windows.Controls;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Inputs
{
    internal class XamButtonGroupBridge : NativeUIElementBridge, INativeUIButtonGroupBridge
    {
        /// <summary>
        /// Wrapper list parallel to the group's Buttons, where entry i wraps Buttons[i]. Only the
        /// button methods below keep that alignment, and all targets served by one bridge instance
        /// share this list.
        /// </summary>
        List<NativeUIButton> _buttons = new List<NativeUIButton>();

        /// <summary>
        /// Runs the base registration first, then for SelectionChanged removes before adding so the
        /// group holds a single subscription however often this is called. The stored handler and
        /// sender are replaced, not added to.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            base.AddHandler(target, component, ev, handler);
            if(ev == NativeUIBuiltInEvents.SelectionChanged)
            {
                ((XamButtonGroup)target).SelectionChanged -= XamButtonGroupBridge_SelectionChanged;
                ((XamButtonGroup)target).SelectionChanged += XamButtonGroupBridge_SelectionChanged;
                _selectionChangedHandler = (NativeUIButtonGroupSelectionChangedEventHandler)handler;
                _selectionChangedTarget = component;
            }
        }

        /// <summary>
        /// Only SelectionChanged is handled. After this the group no longer calls into the bridge,
        /// and the stored handler and sender are dropped.
        /// </summary>
        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if(ev == NativeUIBuiltInEvents.SelectionChanged)
            {
                ((XamButtonGroup)target).SelectionChanged -= XamButtonGroupBridge_SelectionChanged;
                _selectionChangedHandler = null;
                _selectionChangedTarget = null;
            }
        }

        NativeUIButtonGroupSelectionChangedEventHandler _selectionChangedHandler;
        object _selectionChangedTarget;
        /// <summary>
        /// Builds the NativeUI args from the sender's SelectedIndices at the moment the event
        /// fires, not from ButtonGroupSelectionChangedEventArgs, and passes the stored component as
        /// sender.
        /// </summary>
        private void XamButtonGroupBridge_SelectionChanged(object sender, ButtonGroupSelectionChangedEventArgs args)
        {
            if (_selectionChangedHandler != null)
            {
                NativeUIButtonGroupSelectionChangedEventArgs uargs = new NativeUIButtonGroupSelectionChangedEventArgs();
                var buttons = ((XamButtonGroup)sender).SelectedIndices;

                uargs.SelectedIndexes = buttons;

                _selectionChangedHandler(_selectionChangedTarget, uargs);
            }
        }


        /// <summary>
        /// Keys with no case return null, so FontInfo, for one, can be written through this bridge
        /// but not read.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Density:
                    switch (((XamButtonGroup)target).Density)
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
                    // Densities outside the five listed members read as Minimal.
                    return NativeUIDisplayDensity.Minimal;
                case NativeUIBuiltInProperties.BaseTheme:
                    return ((XamButtonGroup)target).BaseTheme;
                case NativeUIBuiltInProperties.SelectedIndexes:
                    // Selection is read and written through SelectedIndices as an int array.
                    return ((XamButtonGroup)target).SelectedIndices;
                case NativeUIBuiltInProperties.DisplayType:
                    switch (((XamButtonGroup)target).DisplayType)
                    {
                        case ButtonGroupDisplayStyle.Flat:
                            return NativeUIButtonGroupDisplayType.Flat;
                        case ButtonGroupDisplayStyle.Outlined:
                            return NativeUIButtonGroupDisplayType.Outlined;
                    }
                    return NativeUIButtonDisplayType.Raised;
                case NativeUIBuiltInProperties.IsDisabled:
                    return ((XamButtonGroup)target).IsDisabled;
                // The group exposes only item-level styling, so HoverColor and CornerRadius map to
                // ItemHoverBackgroundColor and ItemCornerRadius.
                case NativeUIBuiltInProperties.HoverColor:

                    return ((XamButtonGroup)target).ItemHoverBackgroundColor;
                case NativeUIBuiltInProperties.CornerRadius:

                    return ((XamButtonGroup)target).ItemCornerRadius;
                case NativeUIBuiltInProperties.ItemBorderColor:

                    return ((XamButtonGroup)target).ItemBorderColor;
                
            }
            return null;
        }

        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Density:
                    {
                        // Starts at Auto, so an unmatched NativeUI density ends up as Auto.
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
                        ((XamButtonGroup)target).Density = density;
                    }
                    break;
                case NativeUIBuiltInProperties.BaseTheme:
                    ((XamButtonGroup)target).BaseTheme = (Theming.Implementation.BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.SelectedIndexes:
                    ((XamButtonGroup)target).SelectedIndices = (int[])value;
                    break;
                case NativeUIBuiltInProperties.DisplayType:
                    {
                        // Only Flat and Outlined have a group equivalent, and any other NativeUI
                        // type leaves DisplayType unchanged.
                        var displayType = (NativeUIButtonGroupDisplayType)value;
                        switch (displayType)
                        {
                            case NativeUIButtonGroupDisplayType.Flat:
                                ((XamButtonGroup)target).DisplayType = ButtonGroupDisplayStyle.Flat;
                                break;
                            case NativeUIButtonGroupDisplayType.Outlined:
                                ((XamButtonGroup)target).DisplayType = ButtonGroupDisplayStyle.Outlined;
                                break;
                        }
                    }
                    break;
                
                case NativeUIBuiltInProperties.IsDisabled:
                    ((XamButtonGroup)target).IsDisabled = (bool)value;
                    break;
                case NativeUIBuiltInProperties.HoverColor:
                    ((XamButtonGroup)target).ItemHoverBackgroundColor = (System.Windows.Media.Brush)value;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamButtonGroup)target).ItemCornerRadius = ((System.Windows.CornerRadius)value).TopRight;
                    break;
                case NativeUIBuiltInProperties.FontInfo:
                    {
                        var ii = (Infragistics.FontInfo)value;
                        var ctl = (XamButtonGroup)target;
                        // Each font part, the family included, is assigned only when present.
                        if (ii.FontFamily != null)
                        {
                            ctl.FontFamily = ii.FontFamily;
                        }
                        if (ii.FontSize != null)
                        {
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
                case NativeUIBuiltInProperties.ItemBorderColor:
                    ((XamButtonGroup)target).ItemBorderColor = (System.Windows.Media.Brush)value;
                    break;
            }
        }

        /// <summary>
        /// Appends the wrapper to _buttons and its NativeElement, which must be a XamButton, to the
        /// group, so both stay aligned at the new last index.
        /// </summary>
        public void AddButton(object target, NativeUIButton button)
        {

            _buttons.Add(button);
            ((XamButtonGroup)target).Buttons.Add((XamButton)button.NativeElement);
        }

        /// <summary>
        /// Replaces the entry at index in both lists. The index must lie within 0 to Count-1, or
        /// List&lt;T&gt; throws ArgumentOutOfRangeException.
        /// </summary>
        public void UpdateButton(object target, int index, NativeUIButton button)
        {
            _buttons[index] = button;
            ((XamButtonGroup)target).Buttons[index] = (XamButton)button.NativeElement;
        }

        /// <summary>
        /// Inserts at index in both lists, shifting later buttons up by one, and index may equal
        /// Count to append. For example, with three buttons, inserting at 1 moves the old entries 1
        /// and 2 to 2 and 3.
        /// </summary>
        public void InsertButton(object target, int index, NativeUIButton button)
        {
            _buttons.Insert(index, button);
            ((XamButtonGroup)target).Buttons.Insert(index, (XamButton)button.NativeElement);
        }

        /// <summary>
        /// Removes the same position from both lists, shifting every later button down by one.
        /// </summary>
        public void RemoveButton(object target, int index)
        {
            _buttons.RemoveAt(index);
            ((XamButtonGroup)target).Buttons.RemoveAt(index);
        }

        /// <summary>
        /// Reads only the wrapper list, so it returns the NativeUIButton given to AddButton,
        /// InsertButton or UpdateButton rather than the native XamButton; target is not used.
        /// </summary>
        public NativeUIButton GetButtonAt(object target, int index)
        {
            return _buttons[index];
        }

        /// <summary>
        /// Clears the selection by assigning an empty index array, the same property SetValue
        /// writes for SelectedIndexes.
        /// </summary>
        public void ClearSelection(object target)
        {
            ((XamButtonGroup)target).SelectedIndices = new int[0];
        }


        /// <summary>
        /// Takes the group's visual model and overwrites its position and size with the bounding
        /// rectangle from the base bridge, so exported coordinates come from GetBoundingRect and
        /// not from the model.
        /// </summary>
        public override object ExportVisualData(object target)
        {
            var fm = ((XamButtonGroup)target).ExportVisualModel();

            var rect = GetBoundingRect(target);

            fm.Left = rect.Left;
            fm.Top = rect.Top;
            fm.Width = rect.Width;
            fm.Height = rect.Height;

            return fm;
        }
    }
}
