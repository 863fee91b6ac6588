/*
 * Adapts a XamMultiSlider to the NativeUIElementBridge contract by translating
 * NativeUIBuiltInProperties ids into slider properties and the two native slider value events into
 * the slider's own events. Each native event is fed by two slider events, one for thumb values and
 * one for the Y value, so a handler registered once is called for changes on either axis. A single
 * handler and its component are stored per event kind in fields written by AddHandler and cleared
 * by RemoveHandler. The private forwarding methods read those fields, so they do nothing until
 * AddHandler has run.
 */
using System.Windows;
namespace Infragistics.Controls.Inputs
{
    internal class SliderBridge : Infragistics.Controls.NativeUIElementBridge
    {
        /// <summary>
        /// Changed and changing handlers are kept apart so that removing one kind leaves the other
        /// in place; each kind holds one handler only, and a later AddHandler replaces it.
        /// </summary>
        private Infragistics.NativeUISliderValueChangedEventHandler _changeHandler;
        private object _changeHandlerTarget;
        private Infragistics.NativeUISliderValueChangedEventHandler _changingHandler;
        private object _changingHandlerTarget;

        public override void AddHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {

            switch (ev)
            {
                // For each slider event the handler is removed before it is added, so a repeated
                // AddHandler leaves a single subscription. The new delegate instance matches the
                // old one because delegates with the same target and method compare equal.
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangingEvent:
                    ((XamMultiSlider)target).ThumbValueChanging -= new MultiSliderThumbValueChangingEventHandler(Slider_Changing);
                    ((XamMultiSlider)target).ThumbValueChanging += new MultiSliderThumbValueChangingEventHandler(Slider_Changing);
                    ((XamMultiSlider)target).YValueChanging -= new MultiSliderYValueChangingEventHandler(Slider_YChanging);
                    ((XamMultiSlider)target).YValueChanging += new MultiSliderYValueChangingEventHandler(Slider_YChanging);
                    _changingHandler = (Infragistics.NativeUISliderValueChangedEventHandler)handler;
                    _changingHandlerTarget = component;
                    break;
                // ThumbValueChanged accepts the thumb changing delegate type, so Slider_Change
                // takes MultiSliderThumbValueChangingEventArgs even on the changed path.
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangedEvent:
                    ((XamMultiSlider)target).ThumbValueChanged -= new MultiSliderThumbValueChangingEventHandler(Slider_Change);
                    ((XamMultiSlider)target).ThumbValueChanged += new MultiSliderThumbValueChangingEventHandler(Slider_Change);
                    ((XamMultiSlider)target).YValueChanged -= new MultiSliderYValueChangingEventHandler(Slider_YChange);
                    ((XamMultiSlider)target).YValueChanged += new MultiSliderYValueChangingEventHandler(Slider_YChange);
                    _changeHandler = (Infragistics.NativeUISliderValueChangedEventHandler)handler;
                    _changeHandlerTarget = component;
                    break;
            }
        }

        /// <summary>
        /// Forwards a thumb value change. The args passed on carry no values, so the receiver reads
        /// the new value through GetValue.
        /// </summary>
        private void Slider_Change(object sender, MultiSliderThumbValueChangingEventArgs args)
        {
            if (_changeHandler != null)
            {
                var e = new Infragistics.NativeUISliderValueChangedEventArgs();
                _changeHandler(_changeHandlerTarget, e);
            }

        }

        /// <summary>
        /// Forwards a Y value change to the same changed handler as thumb changes, so the receiver
        /// cannot tell the two apart from the args alone.
        /// </summary>
        private void Slider_YChange(object sender, MultiSliderYValueChangingEventArgs args)
        {
            if (_changeHandler != null)
            {
                var e = new Infragistics.NativeUISliderValueChangedEventArgs();
                _changeHandler(_changeHandlerTarget, e);
            }

        }

        /// <summary>
        /// Forwards a thumb value that is still changing. It uses the changed event args type
        /// because the changing handler shares the NativeUISliderValueChangedEventHandler delegate.
        /// </summary>
        private void Slider_Changing(object sender, MultiSliderThumbValueChangingEventArgs args)
        {
            if (_changingHandler != null)
            {
                var e = new Infragistics.NativeUISliderValueChangedEventArgs();
                _changingHandler(_changingHandlerTarget, e);
            }

        }

        /// <summary>
        /// Y counterpart of Slider_Changing, sending to the same changing handler.
        /// </summary>
        private void Slider_YChanging(object sender, MultiSliderYValueChangingEventArgs args)
        {
            if (_changingHandler != null)
            {
                var e = new Infragistics.NativeUISliderValueChangedEventArgs();
                _changingHandler(_changingHandlerTarget, e);
            }
        }

        /// <summary>
        /// Values are returned boxed as the slider holds them: numbers for the ranges, step and
        /// values, the brush properties as they are, and a NativeUISliderOrientation for
        /// orientation. Any other id yields null.
        /// </summary>
        public override object GetValue(object target, Infragistics.NativeUIBuiltInProperties property)
        {

            switch (property)
            {
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderMin:
                    return ((XamMultiSlider)target).Min;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderMax:
                    return ((XamMultiSlider)target).Max;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderYMin:
                    return ((XamMultiSlider)target).YMin;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderYMax:
                    return ((XamMultiSlider)target).YMax;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderStep:
                    return ((XamMultiSlider)target).Step;
                // Only the first thumb's value is exposed, so the slider is expected to have at
                // least one thumb; further thumbs are not read.
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderValue:
                    return ((XamMultiSlider)target).Thumbs[0].Value;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderYValue:
                    return ((XamMultiSlider)target).YValue;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderBarBrush:
                    return ((XamMultiSlider)target).BarBrush;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderThumbBrush:
                    return ((XamMultiSlider)target).ThumbBrush;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderThumbRidgesBrush:
                    return ((XamMultiSlider)target).ThumbRidgesBrush;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderThumbOutline:
                    return ((XamMultiSlider)target).ThumbOutline;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderOrientation:
                    // Maps the slider's orientation enum to the native one case by case. A value
                    // outside the three cases breaks out of the switch and falls through to return
                    // null.
                    switch (((XamMultiSlider)target).Orientation)
                    {
                        case MultiSliderOrientation.Horizontal:
                            return Infragistics.NativeUISliderOrientation.Horizontal;
                        case MultiSliderOrientation.Vertical:
                            return Infragistics.NativeUISliderOrientation.Vertical;
                        case MultiSliderOrientation.TwoDimensional:
                            return Infragistics.NativeUISliderOrientation.TwoDimensional;
                    }
                    break;
            }
            return null;
        }

        /// <summary>
        /// Removes both the thumb and Y subscriptions for the given event kind and clears that
        /// kind's fields whatever handler is passed in; the other kind stays subscribed.
        /// </summary>
        public override void RemoveHandler(object target, Infragistics.NativeUIComponent component, Infragistics.NativeUIBuiltInEvents ev, object handler)
        {

            switch (ev)
            {
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangingEvent:
                    ((XamMultiSlider)target).ThumbValueChanging -= new MultiSliderThumbValueChangingEventHandler(Slider_Changing);
                    ((XamMultiSlider)target).YValueChanging -= new MultiSliderYValueChangingEventHandler(Slider_YChanging);
                    _changingHandler = null;
                    _changingHandlerTarget = null;
                    break;
                case Infragistics.NativeUIBuiltInEvents.NativeUISliderValueChangedEvent:
                    ((XamMultiSlider)target).ThumbValueChanged -= new MultiSliderThumbValueChangingEventHandler(Slider_Change);
                    ((XamMultiSlider)target).YValueChanged -= new MultiSliderYValueChangingEventHandler(Slider_YChange);
                    _changeHandler = null;
                    _changeHandlerTarget = null;
                    break;
            }
        }

        /// <summary>
        /// Each value is unboxed with a direct cast, so a double property needs a boxed double: a
        /// boxed int such as 5 throws InvalidCastException rather than converting to 5.0. Ids not
        /// listed are ignored.
        /// </summary>
        public override void SetValue(object target, Infragistics.NativeUIBuiltInProperties property, object value)
        {

            switch (property)
            {
                // Min, Max, YMin and YMax are assigned one at a time with no check against each
                // other, so any ordering rule between them is left to the slider.
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderMin:
                    ((XamMultiSlider)target).Min = (double)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderMax:
                    ((XamMultiSlider)target).Max = (double)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderYMin:
                    ((XamMultiSlider)target).YMin = (double)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderYMax:
                    ((XamMultiSlider)target).YMax = (double)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderStep:
                    ((XamMultiSlider)target).Step = (double)value;
                    break;
                // Sets only the first thumb, mirroring GetValue.
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderValue:
                    ((XamMultiSlider)target).Thumbs[0].Value = (double)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderYValue:
                    ((XamMultiSlider)target).YValue = (double)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderBarBrush:
                    ((XamMultiSlider)target).BarBrush = (System.Windows.Media.Brush)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderThumbBrush:
                    ((XamMultiSlider)target).ThumbBrush = (System.Windows.Media.Brush)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderThumbRidgesBrush:
                    ((XamMultiSlider)target).ThumbRidgesBrush = (System.Windows.Media.Brush)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderThumbOutline:
                    ((XamMultiSlider)target).ThumbOutline = (System.Windows.Media.Brush)value;
                    break;
                case Infragistics.NativeUIBuiltInProperties.NativeUISliderOrientation:
                    // An orientation outside the three mapped values leaves the slider's
                    // Orientation unchanged.
                    switch ((Infragistics.NativeUISliderOrientation)value)
                    {

                        case Infragistics.NativeUISliderOrientation.Horizontal:
                            ((XamMultiSlider)target).Orientation = MultiSliderOrientation.Horizontal;
                            break;
                        case Infragistics.NativeUISliderOrientation.Vertical:
                            ((XamMultiSlider)target).Orientation = MultiSliderOrientation.Vertical;
                            break;
                        case Infragistics.NativeUISliderOrientation.TwoDimensional:
                            ((XamMultiSlider)target).Orientation = MultiSliderOrientation.TwoDimensional;
                            break;
                    }
                    break;
            }
        }
    }
}
