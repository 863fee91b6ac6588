using System.Windows.Media;

using Infragistics.Controls.Theming;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Adapter for a XamCheckbox. Unlike the other bridges it defers unknown properties to the base
    /// class on read and forwards every write to the base first.
    /// </summary>
    internal class XamCheckboxBridge : NativeUIElementBridge
    {
        /// <summary>
        /// Adds an event handler to the component's native control or other resource.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="component">The Infragistics.NativeUIComponent instance.</param>
        /// <param name="ev">Event type.</param>
        /// <param name="handler">The handler which should be called in response to this event.</param>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            // The base AddHandler is not called here, so only Change is wired, and only by this
            // bridge.
            if (ev == NativeUIBuiltInEvents.Change)
            {
                var xamCheckbox = (XamCheckbox)target;

                xamCheckbox.Change -= new CheckboxChangeEventHandler(XamCheckboxBridge_Change);
                xamCheckbox.Change += new CheckboxChangeEventHandler(XamCheckboxBridge_Change);
                _changeHandler = (NativeUICheckboxChangeEventHandler)handler;
                _changeHandlerTarget = component;
            }
        }

        void XamCheckboxBridge_Change(object sender, CheckboxChangeEventArgs args)
        {
            if (this._changeHandler != null)
            {
                // The args carry no state; handlers that need the checked state must read the
                // Checked property.
                var eventArgs = new NativeUICheckboxChangeEventArgs();
                _changeHandler(_changeHandlerTarget, eventArgs);
            }
        }

        /// <summary>
        /// Returns a built-in property.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="property">Built-in property, identifying the set of values that can be returned</param>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.DisableRipple:
                    return ((XamCheckbox)target).DisableRipple;
                case NativeUIBuiltInProperties.Checked:
                    // Returns the control's IsChecked as it is; SetValue requires a bool.
                    return ((XamCheckbox)target).IsChecked;
                case NativeUIBuiltInProperties.ColorScheme:
                    return ((XamCheckbox)target).BaseTheme;
                case NativeUIBuiltInProperties.UncheckedBackgroundColor:
                    return ((XamCheckbox)target).UncheckedBackgroundColor;
                case NativeUIBuiltInProperties.UncheckedBorderColor:
                    return ((XamCheckbox)target).UncheckedBorderColor;
                case NativeUIBuiltInProperties.CheckedBackgroundColor:
                    return ((XamCheckbox)target).CheckedBackgroundColor;
                case NativeUIBuiltInProperties.CheckedBorderColor:
                    return ((XamCheckbox)target).CheckedBorderColor;
                default:
                    // Unknown properties are resolved by the base bridge instead of returning
                    // null.
                    return base.GetValue(target, property);
            }
        }

        public override object ExportVisualData(object target)
        {
            var model = ((XamCheckbox)target).ExportVisualModel();
            var rect = this.GetBoundingRect(target);
            model.Left = rect.Left;
            model.Top = rect.Top;
            model.Width = rect.Width;
            model.Height = rect.Height;
            return model;
        }

        /// <summary>
        /// Removes an event handler to the component's native control or other resource object.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="component">The Infragistics.NativeUIComponent instance.</param>
        /// <param name="ev">Event type.</param>
        /// <param name="handler">The handler which should be called in response to this event.</param>
        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if (ev == NativeUIBuiltInEvents.Change)
            {
                var xamCheckbox = (XamCheckbox)target;

                xamCheckbox.Change -= new CheckboxChangeEventHandler(XamCheckboxBridge_Change);
                _changeHandler = null;
                _changeHandlerTarget = null;
            }
        }

        /// <summary>
        /// Sets or overrides a built-in property.
        /// </summary>
        /// <param name="target">The target this method should act upon.</param>
        /// <param name="property">Built-in property, identifying the set of values that can be set.</param>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            // The base runs first for every property. Properties handled below are therefore
            // applied twice, and the second assignment takes effect.
            base.SetValue(target, property, value);
            switch (property)
            {
                case NativeUIBuiltInProperties.DisableRipple:
                    ((XamCheckbox)target).DisableRipple = (bool)value;
                    break;
                case NativeUIBuiltInProperties.Checked:
                    ((XamCheckbox)target).IsChecked = (bool)value;
                    break;
                case NativeUIBuiltInProperties.CornerRadius:
                    ((XamCheckbox)target).CornerRadius = (double)value;
                    break;
                case NativeUIBuiltInProperties.ColorScheme:
                    ((XamCheckbox)target).BaseTheme = (BaseControlTheme)value;
                    break;
                case NativeUIBuiltInProperties.UncheckedBackgroundColor:
                    ((XamCheckbox)target).UncheckedBackgroundColor = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.UncheckedBorderColor:
                    ((XamCheckbox)target).UncheckedBorderColor = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.CheckedBackgroundColor:
                    ((XamCheckbox)target).CheckedBackgroundColor = (Brush)value;
                    break;
                case NativeUIBuiltInProperties.CheckedBorderColor:
                    ((XamCheckbox)target).CheckedBorderColor = (Brush)value;
                    break;
                default:
                    break;
            }
        }

        #region Membs

        #region Change

        private Infragistics.NativeUICheckboxChangeEventHandler _changeHandler;
        private object _changeHandlerTarget;

        #endregion

        #endregion
    }
}
