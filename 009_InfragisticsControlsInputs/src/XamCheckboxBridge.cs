/*
 * Adapts a XamCheckbox to the NativeUI bridge. Its check state, ripple, theme, corner radius and
 * checked and unchecked colors map to NativeUI properties, and its Change event is forwarded to
 * one stored handler. GetValue falls back to the base bridge for keys it does not list, and
 * SetValue runs the base version first for every key before applying the checkbox-specific case.
 */
using Infragistics.Controls.Editors;
using Infragistics.Controls.Inputs.ExportData;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Inputs
{
    internal class XamCheckboxBridge : NativeUIElementBridge
    {
        /// <summary>
        /// Only CheckChanged is wired here, and other events get no registration from this method.
        /// Removing before adding keeps a single subscription, and a later call replaces the stored
        /// handler.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if (ev == NativeUIBuiltInEvents.CheckChanged)
            {
                ((XamCheckbox)target).Change -= XamCheckboxBridge_Change;
                ((XamCheckbox)target).Change += XamCheckboxBridge_Change;
                _changeHandler = (NativeUICheckboxChangeEventHandler)handler;
                _changeHandlerTarget = component;
            }
        }

        NativeUICheckboxChangeEventHandler _changeHandler;
        object _changeHandlerTarget;

        /// <summary>
        /// The forwarded args are new and empty, and the new check state is not copied from
        /// CheckboxChangeEventArgs; it can be read through GetValue with Value.
        /// </summary>
        private void XamCheckboxBridge_Change(object sender, CheckboxChangeEventArgs args)
        {
            if (_changeHandler != null)
            {
                NativeUICheckboxChangeEventArgs uargs = new NativeUICheckboxChangeEventArgs();
                _changeHandler(_changeHandlerTarget, uargs);
            }
        }

        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch(property)
            {
                case NativeUIBuiltInProperties.DisableRipple:
                    return ((XamCheckbox)target).DisableRipple;
                case NativeUIBuiltInProperties.Value:
                    // Value is the checkbox's IsChecked.
                    return ((XamCheckbox)target).IsChecked;
                case NativeUIBuiltInProperties.BaseTheme:
                    return ((XamCheckbox)target).BaseTheme;
                case NativeUIBuiltInProperties.UncheckedBackgroundColor:
                    return ((XamCheckbox)target).UncheckedBackgroundColor;
                case NativeUIBuiltInProperties.UncheckedBorderColor:
                    return ((XamCheckbox)target).UncheckedBorderColor;
                case NativeUIBuiltInProperties.CheckedBackgroundColor:
                    return ((XamCheckbox)target).CheckedBackgroundColor;
                case NativeUIBuiltInProperties.CheckedBorderColor:
                    return ((XamCheckbox)target).CheckedBorderColor;
      
            }
            // Keys not listed here, CornerRadius among them, are answered by the base bridge.
            return base.GetValue(target, property);
        }

        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if (ev == NativeUIBuiltInEvents.CheckChanged)
            {
                ((XamCheckbox)target).Change -= XamCheckboxBridge_Change;
                _changeHandler = null;
                _changeHandlerTarget = null;
            }
        }

        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            // The base bridge sees every property before the switch below, so a key handled in
            // both places is applied by the base first and then by the checkbox.
            base.SetValue(target, property, value);
            switch (property)
            {
                case NativeUIBuiltInProperties.DisableRipple:
                    ((XamCheckbox)target).DisableRipple = (bool)value;
                    break;
                case NativeUIBuiltInProperties.Value:
                    ((XamCheckbox)target).IsChecked = (bool)value;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamCheckbox)target).CornerRadius = (double)value;
                    break;
                case NativeUIBuiltInProperties.BaseTheme:
                    ((XamCheckbox)target).BaseTheme = (Theming.Implementation.BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.UncheckedBackgroundColor:
                    ((XamCheckbox)target).UncheckedBackgroundColor = (System.Windows.Media.Brush)value;
                    break;
                case NativeUIBuiltInProperties.UncheckedBorderColor:
                    ((XamCheckbox)target).UncheckedBorderColor = (System.Windows.Media.Brush)value;
                    break;
                case NativeUIBuiltInProperties.CheckedBackgroundColor:
                    ((XamCheckbox)target).CheckedBackgroundColor = (System.Windows.Media.Brush)value;
                    break;
                case NativeUIBuiltInProperties.CheckedBorderColor:
                    ((XamCheckbox)target).CheckedBorderColor = (System.Windows.Media.Brush)value;
                    break;
            }
        }

        /// <summary>
        /// As in the group bridge, the model's position and size are replaced with the bounding
        /// rectangle from the base bridge.
        /// </summary>
        public override object ExportVisualData(object target)
        {
            var fm = ((XamCheckbox)target).ExportVisualModel();

            var rect = GetBoundingRect(target);

            fm.Left = rect.Left;
            fm.Top = rect.Top;
            fm.Width = rect.Width;
            fm.Height = rect.Height;

            return fm;
        }
    }
}
