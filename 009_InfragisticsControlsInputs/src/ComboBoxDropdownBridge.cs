/*
 * Adapts a WPF ComboBox to the NativeUIElementBridge contract. Property ids from
 * NativeUIBuiltInProperties map onto ItemsSource and SelectedValue, and the selection-changed
 * event id maps onto the ComboBox SelectionChanged event. The bridge keeps one handler and one
 * component for that event in fields, so forwarding does nothing until AddHandler has run, and
 * RemoveHandler clears both.
 */
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Inputs
{
    internal class ComboBoxDropdownBridge : NativeUIElementBridge
    {
        /// <summary>
        /// Only one forwarded handler is held; a later AddHandler replaces the earlier one rather
        /// than adding to it.
        /// </summary>
        private NativeUIDropDownSelectedValueChangedEventHandler _changeHandler;
        private object _changeHandlerTarget;

        public override void AddHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {

            switch (ev)
            {
                // Removing before adding keeps the bridge subscribed once even when AddHandler
                // runs twice for the same ComboBox, since removing a handler that is not attached
                // does nothing.
                case NativeUIBuiltInEvents.NativeUIDropDownSelectedValueChangedEvent:
                    ((ComboBox)target).SelectionChanged -= ComboboxBridge_Change;
                    ((ComboBox)target).SelectionChanged += ComboboxBridge_Change;
                    _changeHandler = (NativeUIDropDownSelectedValueChangedEventHandler)handler;
                    _changeHandlerTarget = component;
                    break;
            }
        }

        private void ComboboxBridge_Change(object sender, SelectionChangedEventArgs args)
        {
            if (_changeHandler != null)
            {
                // The forwarded args carry nothing from the SelectionChangedEventArgs, so a
                // receiver reads the new value through GetValue.
                var e = new NativeUIDropDownSelectedValueChangedEventArgs();
                _changeHandler(_changeHandlerTarget, e);
            }

        }

        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.NativeUIDropDownItemsSource:
                    return ((ComboBox)target).ItemsSource;
                case NativeUIBuiltInProperties.NativeUIDropDownSelectedValue:
                    return ((ComboBox)target).SelectedValue;
            }
            // Property ids this bridge does not map read as null.
            return null;
        }

        public override void RemoveHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {

            switch (ev)
            {
                case NativeUIBuiltInEvents.NativeUIDropDownSelectedValueChangedEvent:
                    ((ComboBox)target).SelectionChanged -= ComboboxBridge_Change;
                    _changeHandler = null;
                    _changeHandlerTarget = null;
                    break;
            }
        }

        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.NativeUIDropDownItemsSource:
                    ((ComboBox)target).ItemsSource = (System.Collections.IEnumerable)value;
                    break;
                case NativeUIBuiltInProperties.NativeUIDropDownSelectedValue:
                    ((ComboBox)target).SelectedValue = value;
                    break;
            }
        }
    }
}
