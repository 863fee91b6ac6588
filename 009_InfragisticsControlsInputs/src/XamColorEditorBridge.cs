/*
 * Adapts a XamColorEditor to the NativeUIElementBridge contract, reusing the slider event and
 * value ids. The changing and changed ids map to the editor's ValueChanging and ValueChanged
 * events, and the value id maps to the editor's Value brush. As in the other bridges, one handler
 * and component per event kind are stored by AddHandler, read by the forwarding methods and
 * cleared by RemoveHandler. ExportVisualData also supplies the editor's visual model, positioned
 * by its bounding rectangle.
 */
using System.Windows;
using Infragistics.Controls.Inputs.ExportData;

namespace Infragistics.Controls.Inputs
{
    internal class XamColorEditorBridge : Infragistics.Controls.NativeUIElementBridge
    {
        private Infragistics.NativeUIColorEditorValueChangedEventHandler _changeHandler;
        private object _changeHandlerTarget;
        private Infragistics.NativeUIColorEditorValueChangedEventHandler _changingHandler;
        private object _changingHandlerTarget;

        public override void AddHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {

            switch (ev)
            {
                // Removing before adding keeps one subscription per editor when AddHandler
                // repeats; a later call replaces the stored handler and component.
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangingEvent:
                    ((XamColorEditor)target).ValueChanging -= new ColorEditorPanelSelectedValueChanged(Slider_Changing);
                    ((XamColorEditor)target).ValueChanging += new ColorEditorPanelSelectedValueChanged(Slider_Changing);
                    _changingHandler = (Infragistics.NativeUIColorEditorValueChangedEventHandler)handler;
                    _changingHandlerTarget = component;
                    break;
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangedEvent:
                    ((XamColorEditor)target).ValueChanged -= new ColorEditorPanelSelectedValueChanged(Slider_Change);
                    ((XamColorEditor)target).ValueChanged += new ColorEditorPanelSelectedValueChanged(Slider_Change);
                    _changeHandler = (Infragistics.NativeUIColorEditorValueChangedEventHandler)handler;
                    _changeHandlerTarget = component;
                    break;
            }
        }

        /// <summary>
        /// The forwarded args carry neither the old nor the new brush from
        /// ColorEditorPanelSelectedValueChangedEventArgs, so the receiver reads the value through
        /// GetValue.
        /// </summary>
        private void Slider_Change(object sender, ColorEditorPanelSelectedValueChangedEventArgs args)
        {
            if (_changeHandler != null)
            {
                var e = new Infragistics.NativeUIColorEditorValueChangedEventArgs();
                _changeHandler(_changeHandlerTarget, e);
            }

        }

        private void Slider_Changing(object sender, ColorEditorPanelSelectedValueChangedEventArgs args)
        {
            if (_changingHandler != null)
            {
                var e = new Infragistics.NativeUIColorEditorValueChangedEventArgs();
                _changingHandler(_changingHandlerTarget, e);
            }

        }

        /// <summary>
        /// Only the value id is handled, returning the editor's Value brush; every other id yields
        /// null.
        /// </summary>
        public override object GetValue(object target, Infragistics.NativeUIBuiltInProperties property)
        {

            switch (property)
            {
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderValue:
                    return ((XamColorEditor)target).Value;
            }
            return null;
        }

        public override void RemoveHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {

            switch (ev)
            {
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangingEvent:
                    ((XamColorEditor)target).ValueChanging -= new ColorEditorPanelSelectedValueChanged(Slider_Changing);
                    _changingHandler = null;
                    _changingHandlerTarget = null;
                    break;
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangedEvent:
                    ((XamColorEditor)target).ValueChanged -= new ColorEditorPanelSelectedValueChanged(Slider_Change);
                    _changeHandler = null;
                    _changeHandlerTarget = null;
                    break;
            }
        }

        /// <summary>
        /// The value must be a Brush or null, or the cast throws. Ids other than the value id are
        /// ignored.
        /// </summary>
        public override void SetValue(object target, Infragistics.NativeUIBuiltInProperties property, object value)
        {

            switch (property)
            {
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderValue:
                    ((XamColorEditor)target).Value = (System.Windows.Media.Brush)value;
                    break;
            }
        }

        /// <summary>
        /// Builds the model from the editor, then overwrites its position and size with the
        /// rectangle from GetBoundingRect. For a rectangle at 10, 20 sized 100 by 30, the model
        /// gets Left 10, Top 20, Width 100 and Height 30.
        /// </summary>
        public override object ExportVisualData(object target)
        {
            var model = ((XamColorEditor)target).ExportVisualModel();
            var r = GetBoundingRect(target);
            model.Left = r.Left;
            model.Top = r.Top;
            model.Width = r.Width;
            model.Height = r.Height;
            return model;
        }
    }
}
