/*
 * Wraps a slider engine object in a WPF Control, exposing its settings as dependency properties
 * and its notifications as ordinary .NET events. Values travel both ways. Each property's change
 * callback writes the new value into the engine through SetInnerProperty. The engine's
 * PropertyChanged notifications are copied back with SetCurrentValue and then raised again from
 * this control. The _innerPropertyBeingSet field is shared by both paths, so a value being
 * forwarded is not copied straight back. The template's RootCanvas is handed to the engine in
 * OnApplyTemplate, and size changes reach the engine through a SizeChanged handler added during
 * construction.
 */
namespace Infragistics.Controls.Inputs
{
    using System;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Ink;
    using System.Windows.Markup;
    using System.Windows.Media;
    using System.Windows.Media.Animation;
    using Infragistics.Controls.Inputs.Implementation;
    using Infragistics.Themes;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// ContentProperty("Thumbs") sends child elements written inside the control in XAML into the
    /// Thumbs collection. TemplatePart names the Canvas that the template is expected to contain;
    /// OnApplyTemplate passes that canvas to the engine. The class also implements
    /// INotifyPropertyChanged, fed from the engine's notifications, and IWidgetExternalObject,
    /// which gives out the engine instance.
    /// </summary>
    [ContentProperty("Thumbs")]
    [TemplatePart(Name="RootCanvas", Type=typeof(Canvas))]
    public class XamMultiSlider : Control, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// Engine that every property, method and event of this control forwards to. It is assigned
        /// once in the internal constructor, and that constructor also gives it a back-reference to
        /// this control through ExternalObject.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.MultiSlider _implementation;
        /// <summary>
        /// Holds the name of the property that SetInnerProperty is writing into the engine, or null
        /// when no write is in progress. OnImplementation_PropertyChangedImpl compares incoming
        /// notification names against it to drop the engine's report of that same write.
        /// </summary>
        protected string _innerPropertyBeingSet;
        /// <summary>
        /// Each public DependencyProperty field below is assigned in the static constructor and
        /// paired with a CLR property of the same name that only calls GetValue and SetValue.
        /// </summary>
        public static readonly DependencyProperty AreThumbCalloutsEnabledProperty;
        public static readonly DependencyProperty BarBrushProperty;
        public static readonly DependencyProperty BarExtentProperty;
        public static readonly DependencyProperty BarOutlineProperty;
        public static readonly DependencyProperty BarStrokeThicknessProperty;
        public static readonly DependencyProperty CalloutBrushProperty;
        public static readonly DependencyProperty CalloutOutlineProperty;
        public static readonly DependencyProperty CalloutStrokeThicknessProperty;
        public static readonly DependencyProperty CalloutTextColorProperty;
        public static readonly DependencyProperty EndInsetProperty;
        /// <summary>
        /// The private key is the only handle that can write this read-only property, so its value
        /// can change only inside this class. The public field that follows it is for reading and
        /// binding. The other three IsCustom pairs follow the same pattern.
        /// </summary>
        private readonly static DependencyPropertyKey IsCustomBarProvidedPropertyKey;
        public readonly static DependencyProperty IsCustomBarProvidedProperty;
        private readonly static DependencyPropertyKey IsCustomRangeThumbProvidedPropertyKey;
        public readonly static DependencyProperty IsCustomRangeThumbProvidedProperty;
        private readonly static DependencyPropertyKey IsCustomShadeProvidedPropertyKey;
        public readonly static DependencyProperty IsCustomShadeProvidedProperty;
        private readonly static DependencyPropertyKey IsCustomThumbProvidedPropertyKey;
        public readonly static DependencyProperty IsCustomThumbProvidedProperty;
        public static readonly DependencyProperty MaxProperty;
        public static readonly DependencyProperty MinProperty;
        public static readonly DependencyProperty OrientationProperty;
        public static readonly DependencyProperty RangeThumbBrushProperty;
        public static readonly DependencyProperty RangeThumbOutlineProperty;
        public static readonly DependencyProperty RangeThumbRidgesBrushProperty;
        public static readonly DependencyProperty RangeThumbStrokeThicknessProperty;
        public static readonly DependencyProperty StartInsetProperty;
        public static readonly DependencyProperty StepProperty;
        public static readonly DependencyProperty ThumbBrushProperty;
        public static readonly DependencyProperty ThumbHeightProperty;
        public static readonly DependencyProperty ThumbOutlineProperty;
        public static readonly DependencyProperty ThumbRidgesBrushProperty;
        public static readonly DependencyProperty ThumbStrokeThicknessProperty;
        public static readonly DependencyProperty ThumbWidthProperty;
        public static readonly DependencyProperty TrackEndInsetProperty;
        public static readonly DependencyProperty TrackStartInsetProperty;
        public static readonly DependencyProperty WindowRectProperty;
        public static readonly DependencyProperty YMaxProperty;
        public static readonly DependencyProperty YMinProperty;
        public static readonly DependencyProperty YStepProperty;
        public static readonly DependencyProperty YTrackEndInsetProperty;
        public static readonly DependencyProperty YTrackStartInsetProperty;
        public static readonly DependencyProperty YValueProperty;
        /// <summary>
        /// Backing delegate for PropertyChanged. OnPropertyChanged is the only member that invokes
        /// it.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Backing delegates for the custom-accessor events below. Whether each one is null decides
        /// whether this control is currently subscribed to the engine's matching event.
        /// </summary>
        private MultiSliderResolvingToolTipValueEventHandler _resolvingToolTipValue;
        private MultiSliderThumbValueChangingEventHandler _thumbValueChanged;
        private MultiSliderThumbValueChangingEventHandler _thumbValueChanging;
        private MultiSliderYValueChangingEventHandler _yValueChanged;
        private MultiSliderYValueChangingEventHandler _yValueChanging;
        
        /// <summary>
        /// Runs once for the type. It registers every dependency property with a default value and,
        /// except for the read-only ones, a change callback. Each callback casts the owner to
        /// XamMultiSlider and calls SetInnerProperty with the registered name. That name must equal
        /// the name the engine raises for the property, or the engine's notification is not
        /// suppressed. WPF calls the callback only when the effective value changes, whether the
        /// change comes from SetValue, a binding, a style or SetCurrentValue.
        /// </summary>
        static XamMultiSlider()
        {
            // Default false. A control whose value stays false never runs this callback, so the
            // engine keeps its own setting until the value changes.
            XamMultiSlider.AreThumbCalloutsEnabledProperty = DependencyPropertyUtilities.Register("AreThumbCalloutsEnabled", typeof(bool), typeof(XamMultiSlider), false, new PropertyChangedCallback((d, e) =>
            {
                // The lambda receives the control as c and the boxed new value as v. WPF checks
                // the value's type against the registered type before it is stored, so unboxing v
                // to the registered type succeeds here.
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    // This assignment runs while "AreThumbCalloutsEnabled" is recorded as being
                    // set. If the engine raises PropertyChanged for that name during the
                    // assignment, the notification is ignored instead of being copied back.
                    c.Implementation.AreThumbCalloutsEnabled = (bool)v;
                }, "AreThumbCalloutsEnabled");
            }));
            // Default null. As the starting value is already null, the callback forwards null to
            // the engine only when the brush changes from a non-null brush back to null.
            XamMultiSlider.BarBrushProperty = DependencyPropertyUtilities.Register("BarBrush", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.BarBrush = (Brush)v;
                }, "BarBrush");
            }));
            // Default 10.0. It must be a double literal, because the boxed default has to match
            // typeof(double) or registration fails. The (double) unboxing in the lambda below
            // depends on the same match.
            XamMultiSlider.BarExtentProperty = DependencyPropertyUtilities.Register("BarExtent", typeof(double), typeof(XamMultiSlider), 10.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.BarExtent = (double)v;
                }, "BarExtent");
            }));
            // Default null. Like the other brush properties, it is forwarded as the Brush
            // reference without any conversion.
            XamMultiSlider.BarOutlineProperty = DependencyPropertyUtilities.Register("BarOutline", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.BarOutline = (Brush)v;
                }, "BarOutline");
            }));
            // Default 0.0, whereas the callout, range-thumb and thumb stroke thicknesses default
            // to 1.0.
            XamMultiSlider.BarStrokeThicknessProperty = DependencyPropertyUtilities.Register("BarStrokeThickness", typeof(double), typeof(XamMultiSlider), 0.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.BarStrokeThickness = (double)v;
                }, "BarStrokeThickness");
            }));
            // The four callout properties form one group: three brushes defaulting to null and a
            // stroke thickness defaulting to 1.0.
            XamMultiSlider.CalloutBrushProperty = DependencyPropertyUtilities.Register("CalloutBrush", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.CalloutBrush = (Brush)v;
                }, "CalloutBrush");
            }));
            XamMultiSlider.CalloutOutlineProperty = DependencyPropertyUtilities.Register("CalloutOutline", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.CalloutOutline = (Brush)v;
                }, "CalloutOutline");
            }));
            // Default 1.0. It reaches the engine only after it changes to a different value.
            XamMultiSlider.CalloutStrokeThicknessProperty = DependencyPropertyUtilities.Register("CalloutStrokeThickness", typeof(double), typeof(XamMultiSlider), 1.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.CalloutStrokeThickness = (double)v;
                }, "CalloutStrokeThickness");
            }));
            // Registered as a Brush, not a Color, so the lambda unboxes to Brush.
            XamMultiSlider.CalloutTextColorProperty = DependencyPropertyUtilities.Register("CalloutTextColor", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.CalloutTextColor = (Brush)v;
                }, "CalloutTextColor");
            }));
            // Default 0.0. StartInset is registered the same way with the same default.
            XamMultiSlider.EndInsetProperty = DependencyPropertyUtilities.Register("EndInset", typeof(double), typeof(XamMultiSlider), 0.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.EndInset = (double)v;
                }, "EndInset");
            }));
            // The read-only registrations pass no change callback, so nothing is forwarded to the
            // engine. These four values flow only from the engine to the control, in
            // OnImplementation_PropertyChanged.
            XamMultiSlider.IsCustomBarProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomBarProvided", typeof(bool), typeof(XamMultiSlider), false, null);
            // The public identifier comes from the key. Reading through it works everywhere, but
            // writing requires the private key.
            XamMultiSlider.IsCustomBarProvidedProperty = XamMultiSlider.IsCustomBarProvidedPropertyKey.DependencyProperty;
            XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomRangeThumbProvided", typeof(bool), typeof(XamMultiSlider), false, null);
            XamMultiSlider.IsCustomRangeThumbProvidedProperty = XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey.DependencyProperty;
            XamMultiSlider.IsCustomShadeProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomShadeProvided", typeof(bool), typeof(XamMultiSlider), false, null);
            XamMultiSlider.IsCustomShadeProvidedProperty = XamMultiSlider.IsCustomShadeProvidedPropertyKey.DependencyProperty;
            XamMultiSlider.IsCustomThumbProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomThumbProvided", typeof(bool), typeof(XamMultiSlider), false, null);
            XamMultiSlider.IsCustomThumbProvidedProperty = XamMultiSlider.IsCustomThumbProvidedPropertyKey.DependencyProperty;
            // Default 100.0. With Min defaulting to 1.0, the control starts with a range of 1 to
            // 100. Only Min is pushed in the constructor, so Max reaches the engine once its value
            // first differs from 100.0.
            XamMultiSlider.MaxProperty = DependencyPropertyUtilities.Register("Max", typeof(double), typeof(XamMultiSlider), 100.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.Max = (double)v;
                }, "Max");
            }));
            // Default 1.0, unlike YMin, which defaults to 0.0.
            XamMultiSlider.MinProperty = DependencyPropertyUtilities.Register("Min", typeof(double), typeof(XamMultiSlider), 1.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.Min = (double)v;
                }, "Min");
            }));
            // Registered with the public MultiSliderOrientation type and defaulting to Horizontal.
            // The engine uses its own enum of the same name in the Implementation namespace.
            XamMultiSlider.OrientationProperty = DependencyPropertyUtilities.Register("Orientation", typeof(Infragistics.Controls.Inputs.MultiSliderOrientation), typeof(XamMultiSlider), MultiSliderOrientation.Horizontal, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    // The boxed value must first be unboxed to its exact type, the public enum,
                    // and only then converted to the engine's enum. Casting the object straight to
                    // the engine's enum would throw InvalidCastException. The conversion keeps the
                    // underlying number, so the two enums' members must share values.
                    c.Implementation.Orientation = (Infragistics.Controls.Inputs.Implementation.MultiSliderOrientation)(MultiSliderOrientation)v;
                }, "Orientation");
            }));
            // The four range-thumb properties: three brushes defaulting to null and a stroke
            // thickness defaulting to 1.0.
            XamMultiSlider.RangeThumbBrushProperty = DependencyPropertyUtilities.Register("RangeThumbBrush", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.RangeThumbBrush = (Brush)v;
                }, "RangeThumbBrush");
            }));
            XamMultiSlider.RangeThumbOutlineProperty = DependencyPropertyUtilities.Register("RangeThumbOutline", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.RangeThumbOutline = (Brush)v;
                }, "RangeThumbOutline");
            }));
            XamMultiSlider.RangeThumbRidgesBrushProperty = DependencyPropertyUtilities.Register("RangeThumbRidgesBrush", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.RangeThumbRidgesBrush = (Brush)v;
                }, "RangeThumbRidgesBrush");
            }));
            XamMultiSlider.RangeThumbStrokeThicknessProperty = DependencyPropertyUtilities.Register("RangeThumbStrokeThickness", typeof(double), typeof(XamMultiSlider), 1.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.RangeThumbStrokeThickness = (double)v;
                }, "RangeThumbStrokeThickness");
            }));
            // Default 0.0, matching EndInset.
            XamMultiSlider.StartInsetProperty = DependencyPropertyUtilities.Register("StartInset", typeof(double), typeof(XamMultiSlider), 0.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.StartInset = (double)v;
                }, "StartInset");
            }));
            // Default double.NaN, the same as YStep.
            XamMultiSlider.StepProperty = DependencyPropertyUtilities.Register("Step", typeof(double), typeof(XamMultiSlider), double.NaN, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.Step = (double)v;
                }, "Step");
            }));
            // The thumb properties mirror the range-thumb group and add ThumbHeight and
            // ThumbWidth, each defaulting to 22.0.
            XamMultiSlider.ThumbBrushProperty = DependencyPropertyUtilities.Register("ThumbBrush", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.ThumbBrush = (Brush)v;
                }, "ThumbBrush");
            }));
            // Default 22.0. MeasureOverride reads the engine's copy of this value, so a change
            // made here reaches layout only after the callback has forwarded it.
            XamMultiSlider.ThumbHeightProperty = DependencyPropertyUtilities.Register("ThumbHeight", typeof(double), typeof(XamMultiSlider), 22.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.ThumbHeight = (double)v;
                }, "ThumbHeight");
            }));
            XamMultiSlider.ThumbOutlineProperty = DependencyPropertyUtilities.Register("ThumbOutline", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.ThumbOutline = (Brush)v;
                }, "ThumbOutline");
            }));
            XamMultiSlider.ThumbRidgesBrushProperty = DependencyPropertyUtilities.Register("ThumbRidgesBrush", typeof(Brush), typeof(XamMultiSlider), null, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.ThumbRidgesBrush = (Brush)v;
                }, "ThumbRidgesBrush");
            }));
            XamMultiSlider.ThumbStrokeThicknessProperty = DependencyPropertyUtilities.Register("ThumbStrokeThickness", typeof(double), typeof(XamMultiSlider), 1.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.ThumbStrokeThickness = (double)v;
                }, "ThumbStrokeThickness");
            }));
            XamMultiSlider.ThumbWidthProperty = DependencyPropertyUtilities.Register("ThumbWidth", typeof(double), typeof(XamMultiSlider), 22.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.ThumbWidth = (double)v;
                }, "ThumbWidth");
            }));
            // Default 15.0. TrackStartInset, YTrackEndInset and YTrackStartInset also default to
            // 15.0.
            XamMultiSlider.TrackEndInsetProperty = DependencyPropertyUtilities.Register("TrackEndInset", typeof(double), typeof(XamMultiSlider), 15.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.TrackEndInset = (double)v;
                }, "TrackEndInset");
            }));
            XamMultiSlider.TrackStartInsetProperty = DependencyPropertyUtilities.Register("TrackStartInset", typeof(double), typeof(XamMultiSlider), 15.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.TrackStartInset = (double)v;
                }, "TrackStartInset");
            }));
            // Default is the Rect at 0,0 with width and height 1. Rect is a struct, so the default
            // is a single boxed value shared by every instance, which is fine because the box is
            // never changed.
            XamMultiSlider.WindowRectProperty = DependencyPropertyUtilities.Register("WindowRect", typeof(Rect), typeof(XamMultiSlider), new Rect(0, 0, 1, 1), new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.WindowRect = (Rect)v;
                }, "WindowRect");
            }));
            // The Y properties form a second axis with its own range (YMin 0.0 to YMax 100.0), a
            // YStep defaulting to NaN, track insets of 15.0, and YValue starting at 0.0.
            XamMultiSlider.YMaxProperty = DependencyPropertyUtilities.Register("YMax", typeof(double), typeof(XamMultiSlider), 100.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.YMax = (double)v;
                }, "YMax");
            }));
            XamMultiSlider.YMinProperty = DependencyPropertyUtilities.Register("YMin", typeof(double), typeof(XamMultiSlider), 0.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.YMin = (double)v;
                }, "YMin");
            }));
            XamMultiSlider.YStepProperty = DependencyPropertyUtilities.Register("YStep", typeof(double), typeof(XamMultiSlider), double.NaN, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.YStep = (double)v;
                }, "YStep");
            }));
            XamMultiSlider.YTrackEndInsetProperty = DependencyPropertyUtilities.Register("YTrackEndInset", typeof(double), typeof(XamMultiSlider), 15.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.YTrackEndInset = (double)v;
                }, "YTrackEndInset");
            }));
            XamMultiSlider.YTrackStartInsetProperty = DependencyPropertyUtilities.Register("YTrackStartInset", typeof(double), typeof(XamMultiSlider), 15.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.YTrackStartInset = (double)v;
                }, "YTrackStartInset");
            }));
            // Default 0.0, which is YMin's default, so the starting value sits at the bottom of
            // the default Y range.
            XamMultiSlider.YValueProperty = DependencyPropertyUtilities.Register("YValue", typeof(double), typeof(XamMultiSlider), 0.0, new PropertyChangedCallback((d, e) =>
            {
                SetInnerProperty<XamMultiSlider>((XamMultiSlider)d, e.NewValue, (c, v) =>
                {
                    c.Implementation.YValue = (double)v;
                }, "YValue");
            }));
            // Makes WPF look up the implicit style keyed by XamMultiSlider instead of the one for
            // Control. That style is where the template containing RootCanvas comes from.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamMultiSlider), new FrameworkPropertyMetadata(typeof(XamMultiSlider)));
            ThemeManager.RegisterControl(typeof(XamMultiSlider));
        }
        /// <summary>
        /// Creates a new engine and passes it to the internal constructor, so that constructor
        /// holds all setup.
        /// </summary>
        public XamMultiSlider()
          : this(new Infragistics.Controls.Inputs.Implementation.MultiSlider())
        {
        }
        
        /// <summary>
        /// Order matters here. The back-reference is set first, then the engine's PropertyChanged
        /// is subscribed, then Min is pushed, and last the SizeChanged handler is added. Because
        /// the subscription comes before the push, any notification the engine raises for another
        /// property while Min is set is already copied into this control.
        /// </summary>
        internal XamMultiSlider(Infragistics.Controls.Inputs.Implementation.MultiSlider impl)
        {
            this._implementation = impl;
            // Gives the engine a reference back to this wrapper, the counterpart of
            // IWidgetExternalObject.InternalObject.
            this._implementation.ExternalObject = this;
            // Engine-to-control syncing exists only if the engine implements
            // INotifyPropertyChanged. Otherwise the dependency properties only ever send values to
            // the engine.
            INotifyPropertyChanged inpcImpl = this._implementation as INotifyPropertyChanged;
            if (inpcImpl != null)
            {
                inpcImpl.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
            }
            // The engine does not see dependency property defaults, so the Min default is pushed
            // explicitly to keep both ranges in agreement.
            XamMultiSlider.SetInnerProperty(this, this.Min, (c, v) => c.Implementation.Min = (double)v, "Min");
            // Adds the SizeChanged handler that reports resizes to the engine.
            this.OnCreateImplementation();
        }
        
        /// <summary>
        /// Calls the base first, then looks up the template part. The "as Canvas" cast gives null
        /// when the template has no RootCanvas or that element is not a Canvas, and the null is
        /// passed on as it is. Each time a template is applied, the engine receives that template's
        /// canvas.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            Canvas a = this.GetTemplateChild("RootCanvas") as Canvas;
            this.Implementation.ProvideContainer(a);
        }
        
        /// <summary>
        /// Like every CLR property here, it only wraps GetValue and SetValue. XAML and bindings
        /// call SetValue directly, so the forwarding logic lives in the registered callbacks and
        /// not in these setters.
        /// </summary>
        public bool AreThumbCalloutsEnabled
        {
            get
            {
                return (bool)this.GetValue(XamMultiSlider.AreThumbCalloutsEnabledProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.AreThumbCalloutsEnabledProperty, value);
            }
        }
        
        public Brush BarBrush
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.BarBrushProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.BarBrushProperty, value);
            }
        }
        
        public double BarExtent
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.BarExtentProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.BarExtentProperty, value);
            }
        }
        
        public Brush BarOutline
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.BarOutlineProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.BarOutlineProperty, value);
            }
        }
        
        public double BarStrokeThickness
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.BarStrokeThicknessProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.BarStrokeThicknessProperty, value);
            }
        }
        
        public Brush CalloutBrush
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.CalloutBrushProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.CalloutBrushProperty, value);
            }
        }
        
        public Brush CalloutOutline
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.CalloutOutlineProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.CalloutOutlineProperty, value);
            }
        }
        
        public double CalloutStrokeThickness
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.CalloutStrokeThicknessProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.CalloutStrokeThicknessProperty, value);
            }
        }
        
        public Brush CalloutTextColor
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.CalloutTextColorProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.CalloutTextColorProperty, value);
            }
        }
        
        public double EndInset
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.EndInsetProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.EndInsetProperty, value);
            }
        }
        
        /// <summary>
        /// Internal access to the engine, used by the callback lambdas and by every forwarding
        /// method.
        /// </summary>
        internal Infragistics.Controls.Inputs.Implementation.MultiSlider Implementation
        {
            get
            {
                return this._implementation;
            }
        }
        
        /// <summary>
        /// The private setter writes through the key. The values normally arrive from the engine in
        /// OnImplementation_PropertyChanged.
        /// </summary>
        public bool IsCustomBarProvided
        {
            get
            {
                return (bool)this.GetValue(XamMultiSlider.IsCustomBarProvidedProperty);
            }
            private set
            {
                this.SetValue(XamMultiSlider.IsCustomBarProvidedPropertyKey, value);
            }
        }
        
        public bool IsCustomRangeThumbProvided
        {
            get
            {
                return (bool)this.GetValue(XamMultiSlider.IsCustomRangeThumbProvidedProperty);
            }
            private set
            {
                this.SetValue(XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey, value);
            }
        }
        
        public bool IsCustomShadeProvided
        {
            get
            {
                return (bool)this.GetValue(XamMultiSlider.IsCustomShadeProvidedProperty);
            }
            private set
            {
                this.SetValue(XamMultiSlider.IsCustomShadeProvidedPropertyKey, value);
            }
        }
        
        public bool IsCustomThumbProvided
        {
            get
            {
                return (bool)this.GetValue(XamMultiSlider.IsCustomThumbProvidedProperty);
            }
            private set
            {
                this.SetValue(XamMultiSlider.IsCustomThumbProvidedPropertyKey, value);
            }
        }
        
        /// <summary>
        /// Explicit interface implementation, so the engine is reachable only through an
        /// IWidgetExternalObject reference, not as a public member of the control.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get
            {
                return this.Implementation;
            }
        }
        
        /// <summary>
        /// A new value goes through the callback to the engine. A value changed by the engine comes
        /// back through SetCurrentValue, which leaves any binding on Max in place.
        /// </summary>
        public double Max
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.MaxProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.MaxProperty, value);
            }
        }
        
        public double Min
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.MinProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.MinProperty, value);
            }
        }
        
        /// <summary>
        /// Exposes the public enum. The conversions between the public enum and the engine's enum
        /// happen in the callback and in OnImplementation_PropertyChanged.
        /// </summary>
        public MultiSliderOrientation Orientation
        {
            get
            {
                return (MultiSliderOrientation)this.GetValue(XamMultiSlider.OrientationProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.OrientationProperty, value);
            }
        }
        
        public Brush RangeThumbBrush
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.RangeThumbBrushProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.RangeThumbBrushProperty, value);
            }
        }
        
        public Brush RangeThumbOutline
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.RangeThumbOutlineProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.RangeThumbOutlineProperty, value);
            }
        }
        
        public Brush RangeThumbRidgesBrush
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.RangeThumbRidgesBrushProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.RangeThumbRidgesBrushProperty, value);
            }
        }
        
        public double RangeThumbStrokeThickness
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.RangeThumbStrokeThicknessProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.RangeThumbStrokeThicknessProperty, value);
            }
        }
        
        public double StartInset
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.StartInsetProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.StartInsetProperty, value);
            }
        }
        
        /// <summary>
        /// Reads NaN until a value is set or copied from the engine.
        /// </summary>
        public double Step
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.StepProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.StepProperty, value);
            }
        }
        
        public Brush ThumbBrush
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.ThumbBrushProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.ThumbBrushProperty, value);
            }
        }
        
        public double ThumbHeight
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.ThumbHeightProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.ThumbHeightProperty, value);
            }
        }
        
        public Brush ThumbOutline
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.ThumbOutlineProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.ThumbOutlineProperty, value);
            }
        }
        
        public Brush ThumbRidgesBrush
        {
            get
            {
                return (Brush)this.GetValue(XamMultiSlider.ThumbRidgesBrushProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.ThumbRidgesBrushProperty, value);
            }
        }
        
        /// <summary>
        /// Not a dependency property. Each read converts the engine's Thumbs collection with
        /// WidgetUtilities.ToExternalObject and casts the result to MultiSliderThumbCollection. The
        /// cast throws InvalidCastException if the conversion returns another type. Because no
        /// callback exists for it, "Thumbs" appears only in the notification switch at the end of
        /// OnImplementation_PropertyChanged and not in the value-copying switch.
        /// </summary>
        [JsonAPITreatAsCollection]
        public MultiSliderThumbCollection Thumbs
        {
            get
            {
                return (MultiSliderThumbCollection)WidgetUtilities.ToExternalObject(this.Implementation.Thumbs);
            }
        }
        
        public double ThumbStrokeThickness
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.ThumbStrokeThicknessProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.ThumbStrokeThicknessProperty, value);
            }
        }
        
        public double ThumbWidth
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.ThumbWidthProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.ThumbWidthProperty, value);
            }
        }
        
        public double TrackEndInset
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.TrackEndInsetProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.TrackEndInsetProperty, value);
            }
        }
        
        public double TrackStartInset
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.TrackStartInsetProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.TrackStartInsetProperty, value);
            }
        }
        
        /// <summary>
        /// Returns a Rect struct, so changing the returned copy has no effect on the control unless
        /// it is assigned back.
        /// </summary>
        public Rect WindowRect
        {
            get
            {
                return (Rect)this.GetValue(XamMultiSlider.WindowRectProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.WindowRectProperty, value);
            }
        }
        
        public double YMax
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.YMaxProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.YMaxProperty, value);
            }
        }
        
        public double YMin
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.YMinProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.YMinProperty, value);
            }
        }
        
        public double YStep
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.YStepProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.YStepProperty, value);
            }
        }
        
        public double YTrackEndInset
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.YTrackEndInsetProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.YTrackEndInsetProperty, value);
            }
        }
        
        public double YTrackStartInset
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.YTrackStartInsetProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.YTrackStartInsetProperty, value);
            }
        }
        
        /// <summary>
        /// A value written here goes through the registered callback to the engine. Engine-side
        /// changes are copied back through OnImplementation_PropertyChanged.
        /// </summary>
        public double YValue
        {
            get
            {
                return (double)this.GetValue(XamMultiSlider.YValueProperty);
            }
            set
            {
                this.SetValue(XamMultiSlider.YValueProperty, value);
            }
        }
        
        /// <summary>
        /// Unlike the events that follow, this one is not tied to an engine event. Handlers are
        /// stored in _propertyChanged and invoked from OnPropertyChanged.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }
        
        /// <summary>
        /// This control subscribes to the engine's event only while it has at least one handler of
        /// its own. For example, adding h1 subscribes, adding h2 does nothing more, removing h1
        /// leaves the subscription in place, and removing h2 ends it.
        /// </summary>
        public event MultiSliderResolvingToolTipValueEventHandler ResolvingToolTipValue
        {
            add
            {
                // The list as it was before this add. It is compared with the new list to detect
                // the change from no handlers to some handlers.
                MultiSliderResolvingToolTipValueEventHandler a = this._resolvingToolTipValue;
                this._resolvingToolTipValue += value;
                // The subscription happens only on the change from null to non-null. Adding a null
                // handler leaves the field null, so no subscription is made.
                if (this._resolvingToolTipValue != null && a == null)
                {
                    // Overload resolution picks the private OnResolvingToolTipValue taking the
                    // engine's argument type, because that is the signature the engine's delegate
                    // type expects.
                    this.Implementation.ResolvingToolTipValue += new Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventHandler(this.OnResolvingToolTipValue);
                }
            }
            remove
            {
                // The list as it was before this remove, used to detect the change from some
                // handlers to none.
                MultiSliderResolvingToolTipValueEventHandler a = this._resolvingToolTipValue;
                this._resolvingToolTipValue -= value;
                // The unsubscription happens only when the last handler has just been removed.
                // Removing a handler that was never added leaves the list as it was and changes
                // nothing.
                if (this._resolvingToolTipValue == null && a != null)
                {
                    // A new delegate for the same method on this same object compares equal to the
                    // one added earlier, so this removes the existing subscription.
                    this.Implementation.ResolvingToolTipValue -= new Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventHandler(this.OnResolvingToolTipValue);
                }
            }
        }
        
        /// <summary>
        /// Uses the same handler type, and therefore the same argument type, as ThumbValueChanging,
        /// but it follows the engine's ThumbValueChanged event. The engine subscription is added
        /// with the first handler and removed with the last, as for ResolvingToolTipValue.
        /// </summary>
        public event MultiSliderThumbValueChangingEventHandler ThumbValueChanged
        {
            add
            {
                MultiSliderThumbValueChangingEventHandler a = this._thumbValueChanged;
                this._thumbValueChanged += value;
                // Subscribes only when the list goes from empty to non-empty, so the engine holds
                // at most one subscription from this control.
                if (this._thumbValueChanged != null && a == null)
                {
                    this.Implementation.ThumbValueChanged += new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanged);
                }
            }
            remove
            {
                MultiSliderThumbValueChangingEventHandler a = this._thumbValueChanged;
                this._thumbValueChanged -= value;
                // Unsubscribes only when the list has just become empty.
                if (this._thumbValueChanged == null && a != null)
                {
                    this.Implementation.ThumbValueChanged -= new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanged);
                }
            }
        }
        
        /// <summary>
        /// Follows the engine's ThumbValueChanging event with the same add-on-first, remove-on-last
        /// rule. Only the backing field and the engine event differ from ThumbValueChanged.
        /// </summary>
        public event MultiSliderThumbValueChangingEventHandler ThumbValueChanging
        {
            add
            {
                MultiSliderThumbValueChangingEventHandler a = this._thumbValueChanging;
                this._thumbValueChanging += value;
                // The first handler triggers the engine subscription, and later handlers only join
                // the local list.
                if (this._thumbValueChanging != null && a == null)
                {
                    this.Implementation.ThumbValueChanging += new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanging);
                }
            }
            remove
            {
                MultiSliderThumbValueChangingEventHandler a = this._thumbValueChanging;
                this._thumbValueChanging -= value;
                // The engine subscription is removed when the last local handler is removed.
                if (this._thumbValueChanging == null && a != null)
                {
                    this.Implementation.ThumbValueChanging -= new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanging);
                }
            }
        }
        
        /// <summary>
        /// Follows the engine's YValueChanged event. It shares its handler type with
        /// YValueChanging.
        /// </summary>
        public event MultiSliderYValueChangingEventHandler YValueChanged
        {
            add
            {
                MultiSliderYValueChangingEventHandler a = this._yValueChanged;
                this._yValueChanged += value;
                // Subscribes to the engine only on the first handler added.
                if (this._yValueChanged != null && a == null)
                {
                    this.Implementation.YValueChanged += new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanged);
                }
            }
            remove
            {
                MultiSliderYValueChangingEventHandler a = this._yValueChanged;
                this._yValueChanged -= value;
                // Unsubscribes from the engine when the last handler is removed.
                if (this._yValueChanged == null && a != null)
                {
                    this.Implementation.YValueChanged -= new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanged);
                }
            }
        }
        
        /// <summary>
        /// Follows the engine's YValueChanging event with the same subscription rule as the other
        /// events.
        /// </summary>
        public event MultiSliderYValueChangingEventHandler YValueChanging
        {
            add
            {
                MultiSliderYValueChangingEventHandler a = this._yValueChanging;
                this._yValueChanging += value;
                // The first handler added triggers the engine subscription.
                if (this._yValueChanging != null && a == null)
                {
                    this.Implementation.YValueChanging += new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanging);
                }
            }
            remove
            {
                MultiSliderYValueChangingEventHandler a = this._yValueChanging;
                this._yValueChanging -= value;
                // Removing the last handler triggers the engine unsubscription.
                if (this._yValueChanging == null && a != null)
                {
                    this.Implementation.YValueChanging -= new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanging);
                }
            }
        }
        
        /// <summary>
        /// Ignores the constraint and asks for no width and a height of the engine's ThumbHeight
        /// plus 5. With the default ThumbHeight of 22, that is 0 by 27. Because the desired width
        /// is 0, a container that sizes to its content gives the control no width, so its width has
        /// to come from the parent's arrangement or an explicit Width.
        /// </summary>
        protected override Size MeasureOverride(Size constraint)
        {
            return new Size(0.0, this.Implementation.ThumbHeight + 5.0);
        }
        
        /// <summary>
        /// Added in OnCreateImplementation. It passes no size to the engine, only tells it that a
        /// resize happened.
        /// </summary>
        private void XamZoomSlider_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            this.Implementation.NotifySizeChanged();
        }
        /// <summary>
        /// Passes the call straight to the engine.
        /// </summary>
        public void Flush()
        {
            this.Implementation.Flush();
        }
        /// <summary>
        /// Passes the call to the engine. The control does not call this itself, so whoever hosts
        /// the control decides when it runs. OnDetachedFromUI is its counterpart.
        /// </summary>
        public void OnAttachedToUI()
        {
            this.Implementation.OnAttachedToUI();
        }
        
        /// <summary>
        /// Called once, at the end of the internal constructor.
        /// </summary>
        private void OnCreateImplementation()
        {
            this.SizeChanged += this.XamZoomSlider_SizeChanged;
        }
        /// <summary>
        /// Passes the call to the engine, as the counterpart of OnAttachedToUI.
        /// </summary>
        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }
        
        /// <summary>
        /// Receives every PropertyChanged from the engine. For example, setting Max to 50 runs the
        /// callback, and SetInnerProperty records "Max" and assigns 50 to the engine. If the engine
        /// reports "Max", the report is dropped here, so the value is not copied back and no second
        /// notification is raised. Reports for any other name still pass through, even while a
        /// write is in progress.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // A null or empty name from the engine never matches a recorded name, so a report that
            // everything changed is always passed on.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }
            this.OnImplementation_PropertyChanged( e.PropertyName);
        }
        
        /// <summary>
        /// Works in two stages. First it copies the engine's value into the matching dependency
        /// property, or into all of them when the name is null or empty. Then it raises this
        /// control's PropertyChanged for that name. A name the switches do not list, apart from
        /// "Thumbs", is ignored by both stages.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // By the INotifyPropertyChanged convention, a null or empty name means every property
            // may have changed, so each dependency property is refreshed from the engine.
            if (String.IsNullOrEmpty(propertyName))
            {
                // SetCurrentValue changes the effective value without replacing a binding or local
                // value the caller set. The change still runs the property's callback, which
                // writes the same value back into the engine under suppression.
                this.SetCurrentValue(XamMultiSlider.AreThumbCalloutsEnabledProperty, this.Implementation.AreThumbCalloutsEnabled);
                this.SetCurrentValue(XamMultiSlider.BarBrushProperty, this.Implementation.BarBrush);
                this.SetCurrentValue(XamMultiSlider.BarExtentProperty, this.Implementation.BarExtent);
                this.SetCurrentValue(XamMultiSlider.BarOutlineProperty, this.Implementation.BarOutline);
                this.SetCurrentValue(XamMultiSlider.BarStrokeThicknessProperty, this.Implementation.BarStrokeThickness);
                this.SetCurrentValue(XamMultiSlider.CalloutBrushProperty, this.Implementation.CalloutBrush);
                this.SetCurrentValue(XamMultiSlider.CalloutOutlineProperty, this.Implementation.CalloutOutline);
                this.SetCurrentValue(XamMultiSlider.CalloutStrokeThicknessProperty, this.Implementation.CalloutStrokeThickness);
                this.SetCurrentValue(XamMultiSlider.CalloutTextColorProperty, this.Implementation.CalloutTextColor);
                this.SetCurrentValue(XamMultiSlider.EndInsetProperty, this.Implementation.EndInset);
                // Read-only properties cannot take SetCurrentValue through their public
                // identifier, so they are written with SetValue using the private key. No callback
                // is registered for them, so this copy goes no further.
                this.SetValue(XamMultiSlider.IsCustomBarProvidedPropertyKey, this.Implementation.IsCustomBarProvided);
                this.SetValue(XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey, this.Implementation.IsCustomRangeThumbProvided);
                this.SetValue(XamMultiSlider.IsCustomShadeProvidedPropertyKey, this.Implementation.IsCustomShadeProvided);
                this.SetValue(XamMultiSlider.IsCustomThumbProvidedPropertyKey, this.Implementation.IsCustomThumbProvided);
                this.SetCurrentValue(XamMultiSlider.MaxProperty, this.Implementation.Max);
                this.SetCurrentValue(XamMultiSlider.MinProperty, this.Implementation.Min);
                // Converts the engine's enum back to the public one, again by its underlying
                // number.
                this.SetCurrentValue(XamMultiSlider.OrientationProperty, (MultiSliderOrientation)this.Implementation.Orientation);
                this.SetCurrentValue(XamMultiSlider.RangeThumbBrushProperty, this.Implementation.RangeThumbBrush);
                this.SetCurrentValue(XamMultiSlider.RangeThumbOutlineProperty, this.Implementation.RangeThumbOutline);
                this.SetCurrentValue(XamMultiSlider.RangeThumbRidgesBrushProperty, this.Implementation.RangeThumbRidgesBrush);
                this.SetCurrentValue(XamMultiSlider.RangeThumbStrokeThicknessProperty, this.Implementation.RangeThumbStrokeThickness);
                this.SetCurrentValue(XamMultiSlider.StartInsetProperty, this.Implementation.StartInset);
                this.SetCurrentValue(XamMultiSlider.StepProperty, this.Implementation.Step);
                this.SetCurrentValue(XamMultiSlider.ThumbBrushProperty, this.Implementation.ThumbBrush);
                this.SetCurrentValue(XamMultiSlider.ThumbHeightProperty, this.Implementation.ThumbHeight);
                this.SetCurrentValue(XamMultiSlider.ThumbOutlineProperty, this.Implementation.ThumbOutline);
                this.SetCurrentValue(XamMultiSlider.ThumbRidgesBrushProperty, this.Implementation.ThumbRidgesBrush);
                this.SetCurrentValue(XamMultiSlider.ThumbStrokeThicknessProperty, this.Implementation.ThumbStrokeThickness);
                this.SetCurrentValue(XamMultiSlider.ThumbWidthProperty, this.Implementation.ThumbWidth);
                this.SetCurrentValue(XamMultiSlider.TrackEndInsetProperty, this.Implementation.TrackEndInset);
                this.SetCurrentValue(XamMultiSlider.TrackStartInsetProperty, this.Implementation.TrackStartInset);
                this.SetCurrentValue(XamMultiSlider.WindowRectProperty, this.Implementation.WindowRect);
                this.SetCurrentValue(XamMultiSlider.YMaxProperty, this.Implementation.YMax);
                this.SetCurrentValue(XamMultiSlider.YMinProperty, this.Implementation.YMin);
                this.SetCurrentValue(XamMultiSlider.YStepProperty, this.Implementation.YStep);
                this.SetCurrentValue(XamMultiSlider.YTrackEndInsetProperty, this.Implementation.YTrackEndInset);
                this.SetCurrentValue(XamMultiSlider.YTrackStartInsetProperty, this.Implementation.YTrackStartInset);
                this.SetCurrentValue(XamMultiSlider.YValueProperty, this.Implementation.YValue);
            }
            else
            {
                // For a single name, only the matching dependency property is copied from the
                // engine. Each case's string must match the engine's property name exactly.
                switch (propertyName)
                {
                    case "AreThumbCalloutsEnabled":
                    {
                        this.SetCurrentValue(XamMultiSlider.AreThumbCalloutsEnabledProperty, this.Implementation.AreThumbCalloutsEnabled);
                        break;
                    }
                    case "BarBrush":
                    {
                        this.SetCurrentValue(XamMultiSlider.BarBrushProperty, this.Implementation.BarBrush);
                        break;
                    }
                    case "BarExtent":
                    {
                        this.SetCurrentValue(XamMultiSlider.BarExtentProperty, this.Implementation.BarExtent);
                        break;
                    }
                    case "BarOutline":
                    {
                        this.SetCurrentValue(XamMultiSlider.BarOutlineProperty, this.Implementation.BarOutline);
                        break;
                    }
                    case "BarStrokeThickness":
                    {
                        this.SetCurrentValue(XamMultiSlider.BarStrokeThicknessProperty, this.Implementation.BarStrokeThickness);
                        break;
                    }
                    case "CalloutBrush":
                    {
                        this.SetCurrentValue(XamMultiSlider.CalloutBrushProperty, this.Implementation.CalloutBrush);
                        break;
                    }
                    case "CalloutOutline":
                    {
                        this.SetCurrentValue(XamMultiSlider.CalloutOutlineProperty, this.Implementation.CalloutOutline);
                        break;
                    }
                    case "CalloutStrokeThickness":
                    {
                        this.SetCurrentValue(XamMultiSlider.CalloutStrokeThicknessProperty, this.Implementation.CalloutStrokeThickness);
                        break;
                    }
                    case "CalloutTextColor":
                    {
                        this.SetCurrentValue(XamMultiSlider.CalloutTextColorProperty, this.Implementation.CalloutTextColor);
                        break;
                    }
                    case "EndInset":
                    {
                        this.SetCurrentValue(XamMultiSlider.EndInsetProperty, this.Implementation.EndInset);
                        break;
                    }
                    // The four IsCustom cases write through their keys, as in the full refresh
                    // above.
                    case "IsCustomBarProvided":
                    {
                        this.SetValue(XamMultiSlider.IsCustomBarProvidedPropertyKey, this.Implementation.IsCustomBarProvided);
                        break;
                    }
                    case "IsCustomRangeThumbProvided":
                    {
                        this.SetValue(XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey, this.Implementation.IsCustomRangeThumbProvided);
                        break;
                    }
                    case "IsCustomShadeProvided":
                    {
                        this.SetValue(XamMultiSlider.IsCustomShadeProvidedPropertyKey, this.Implementation.IsCustomShadeProvided);
                        break;
                    }
                    case "IsCustomThumbProvided":
                    {
                        this.SetValue(XamMultiSlider.IsCustomThumbProvidedPropertyKey, this.Implementation.IsCustomThumbProvided);
                        break;
                    }
                    case "Max":
                    {
                        this.SetCurrentValue(XamMultiSlider.MaxProperty, this.Implementation.Max);
                        break;
                    }
                    // When the engine changes Min by itself, for example to 5, the value 5 is
                    // copied here. The Min callback then calls SetInnerProperty, which assigns 5
                    // back to the engine with "Min" recorded, so a repeated engine report is
                    // ignored.
                    case "Min":
                    {
                        this.SetCurrentValue(XamMultiSlider.MinProperty, this.Implementation.Min);
                        break;
                    }
                    case "Orientation":
                    {
                        this.SetCurrentValue(XamMultiSlider.OrientationProperty, (MultiSliderOrientation)this.Implementation.Orientation);
                        break;
                    }
                    case "RangeThumbBrush":
                    {
                        this.SetCurrentValue(XamMultiSlider.RangeThumbBrushProperty, this.Implementation.RangeThumbBrush);
                        break;
                    }
                    case "RangeThumbOutline":
                    {
                        this.SetCurrentValue(XamMultiSlider.RangeThumbOutlineProperty, this.Implementation.RangeThumbOutline);
                        break;
                    }
                    case "RangeThumbRidgesBrush":
                    {
                        this.SetCurrentValue(XamMultiSlider.RangeThumbRidgesBrushProperty, this.Implementation.RangeThumbRidgesBrush);
                        break;
                    }
                    case "RangeThumbStrokeThickness":
                    {
                        this.SetCurrentValue(XamMultiSlider.RangeThumbStrokeThicknessProperty, this.Implementation.RangeThumbStrokeThickness);
                        break;
                    }
                    case "StartInset":
                    {
                        this.SetCurrentValue(XamMultiSlider.StartInsetProperty, this.Implementation.StartInset);
                        break;
                    }
                    case "Step":
                    {
                        this.SetCurrentValue(XamMultiSlider.StepProperty, this.Implementation.Step);
                        break;
                    }
                    case "ThumbBrush":
                    {
                        this.SetCurrentValue(XamMultiSlider.ThumbBrushProperty, this.Implementation.ThumbBrush);
                        break;
                    }
                    case "ThumbHeight":
                    {
                        this.SetCurrentValue(XamMultiSlider.ThumbHeightProperty, this.Implementation.ThumbHeight);
                        break;
                    }
                    case "ThumbOutline":
                    {
                        this.SetCurrentValue(XamMultiSlider.ThumbOutlineProperty, this.Implementation.ThumbOutline);
                        break;
                    }
                    case "ThumbRidgesBrush":
                    {
                        this.SetCurrentValue(XamMultiSlider.ThumbRidgesBrushProperty, this.Implementation.ThumbRidgesBrush);
                        break;
                    }
                    case "ThumbStrokeThickness":
                    {
                        this.SetCurrentValue(XamMultiSlider.ThumbStrokeThicknessProperty, this.Implementation.ThumbStrokeThickness);
                        break;
                    }
                    case "ThumbWidth":
                    {
                        this.SetCurrentValue(XamMultiSlider.ThumbWidthProperty, this.Implementation.ThumbWidth);
                        break;
                    }
                    case "TrackEndInset":
                    {
                        this.SetCurrentValue(XamMultiSlider.TrackEndInsetProperty, this.Implementation.TrackEndInset);
                        break;
                    }
                    case "TrackStartInset":
                    {
                        this.SetCurrentValue(XamMultiSlider.TrackStartInsetProperty, this.Implementation.TrackStartInset);
                        break;
                    }
                    case "WindowRect":
                    {
                        this.SetCurrentValue(XamMultiSlider.WindowRectProperty, this.Implementation.WindowRect);
                        break;
                    }
                    case "YMax":
                    {
                        this.SetCurrentValue(XamMultiSlider.YMaxProperty, this.Implementation.YMax);
                        break;
                    }
                    case "YMin":
                    {
                        this.SetCurrentValue(XamMultiSlider.YMinProperty, this.Implementation.YMin);
                        break;
                    }
                    case "YStep":
                    {
                        this.SetCurrentValue(XamMultiSlider.YStepProperty, this.Implementation.YStep);
                        break;
                    }
                    case "YTrackEndInset":
                    {
                        this.SetCurrentValue(XamMultiSlider.YTrackEndInsetProperty, this.Implementation.YTrackEndInset);
                        break;
                    }
                    case "YTrackStartInset":
                    {
                        this.SetCurrentValue(XamMultiSlider.YTrackStartInsetProperty, this.Implementation.YTrackStartInset);
                        break;
                    }
                    case "YValue":
                    {
                        this.SetCurrentValue(XamMultiSlider.YValueProperty, this.Implementation.YValue);
                        break;
                    }
                    // Names with no dependency property, including "Thumbs", change no value here
                    // but can still raise a notification in the next stage.
                    default:
                    {
                        break;
                    }
                }
            }
        
            // Second stage: tells this control's own listeners about the change. An empty name is
            // passed on as "", so they also refresh everything.
            if (String.IsNullOrEmpty(propertyName))
            {
                this.OnPropertyChanged("");
                return;
            }
        
            // Only names in this list are raised again. The list has every name from the first
            // switch plus "Thumbs".
            switch (propertyName)
            {
                case "AreThumbCalloutsEnabled":
                case "BarBrush":
                case "BarExtent":
                case "BarOutline":
                case "BarStrokeThickness":
                case "CalloutBrush":
                case "CalloutOutline":
                case "CalloutStrokeThickness":
                case "CalloutTextColor":
                case "EndInset":
                case "IsCustomBarProvided":
                case "IsCustomRangeThumbProvided":
                case "IsCustomShadeProvided":
                case "IsCustomThumbProvided":
                case "Max":
                case "Min":
                case "Orientation":
                case "RangeThumbBrush":
                case "RangeThumbOutline":
                case "RangeThumbRidgesBrush":
                case "RangeThumbStrokeThickness":
                case "StartInset":
                case "Step":
                case "ThumbBrush":
                case "ThumbHeight":
                case "ThumbOutline":
                case "ThumbRidgesBrush":
                // Raised so that bindings to Thumbs read the collection again, even though no
                // dependency property was updated.
                case "Thumbs":
                case "ThumbStrokeThickness":
                case "ThumbWidth":
                case "TrackEndInset":
                case "TrackStartInset":
                case "WindowRect":
                case "YMax":
                case "YMin":
                case "YStep":
                case "YTrackEndInset":
                case "YTrackStartInset":
                case "YValue":
                {
                    this.OnPropertyChanged( propertyName);
                    break;
                }
                // Notifications for names not listed here stop at this control.
                default:
                {
                    break;
                }
            }
        }
        
        /// <summary>
        /// Runs the setter with propertyName recorded in _innerPropertyBeingSet. The engine's
        /// notification for that same name is then ignored, while notifications for other names
        /// still pass. Saving and restoring the previous name supports nesting. If forwarding Min
        /// makes the engine raise "Max", copying Max runs SetInnerProperty again. That inner call
        /// records "Max" and restores "Min" when it returns, and the outer call finally restores
        /// null.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
            where T : XamMultiSlider
        {
            // Saves the outer write's name, or null when this is the outermost write, so it can be
            // restored afterwards.
            string a = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                // An exception from the engine's setter propagates to whoever set the dependency
                // property, but only after the finally block has restored the saved name.
                setter.Invoke(d, newValue);
            }
            finally
            {
                // Restoring the name in finally means a failed setter does not leave a stale name
                // behind that would keep dropping later notifications for that property.
                d._innerPropertyBeingSet = a;
            }
        }
        
        /// <summary>
        /// The same engine call that OnApplyTemplate makes with the template's canvas, here with a
        /// canvas chosen by the caller.
        /// </summary>
        public void ProvideContainer(Canvas canvas)
        {
            this.Implementation.ProvideContainer(canvas);
        }
        
        /// <summary>
        /// Passes the call straight to the engine.
        /// </summary>
        public void TrackDirty()
        {
            this.Implementation.TrackDirty();
        }
        
        /// <summary>
        /// The only place that invokes _propertyChanged. Subclasses can override it to see each
        /// notification before listeners do, or instead of them.
        /// </summary>
        protected virtual void OnPropertyChanged( string propertyName)
        {
            // The handler list is copied to a local first, so a handler removed on another thread
            // between the null check and the call cannot cause a NullReferenceException.
            PropertyChangedEventHandler a = this._propertyChanged;
            if (a != null)
            {
                a.Invoke(this, new PropertyChangedEventArgs(propertyName));
            }
        }
        
        /// <summary>
        /// Called by the engine. It converts the engine's argument object to its public counterpart
        /// and passes it to the protected overload. The cast throws InvalidCastException if the
        /// conversion returns another type.
        /// </summary>
        private void OnResolvingToolTipValue(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventArgs args)
        {
            this.OnResolvingToolTipValue((MultiSliderResolvingToolTipValueEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Raises ResolvingToolTipValue with this control as the sender instead of the engine.
        /// Subclasses can override it to intercept the event.
        /// </summary>
        protected virtual void OnResolvingToolTipValue(MultiSliderResolvingToolTipValueEventArgs e)
        {
            MultiSliderResolvingToolTipValueEventHandler a = this._resolvingToolTipValue;
            if (a != null)
            {
                a.Invoke(this, e);
            }
        }
        
        /// <summary>
        /// Converts the engine's arguments for ThumbValueChanged and passes them to the protected
        /// overload.
        /// </summary>
        private void OnThumbValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs args)
        {
            this.OnThumbValueChanged((MultiSliderThumbValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Raises ThumbValueChanged with this control as the sender. It is reached only while the
        /// engine subscription exists, which is while at least one handler is attached.
        /// </summary>
        protected virtual void OnThumbValueChanged(MultiSliderThumbValueChangingEventArgs e)
        {
            MultiSliderThumbValueChangingEventHandler a = this._thumbValueChanged;
            if (a != null)
            {
                a.Invoke(this, e);
            }
        }
        
        /// <summary>
        /// Converts the engine's arguments for ThumbValueChanging and passes them to the protected
        /// overload.
        /// </summary>
        private void OnThumbValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs args)
        {
            this.OnThumbValueChanging((MultiSliderThumbValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Raises ThumbValueChanging to the local handlers, using a local copy of the list.
        /// </summary>
        protected virtual void OnThumbValueChanging(MultiSliderThumbValueChangingEventArgs e)
        {
            MultiSliderThumbValueChangingEventHandler a = this._thumbValueChanging;
            if (a != null)
            {
                a.Invoke(this, e);
            }
        }
        
        /// <summary>
        /// Converts the engine's arguments for YValueChanged and passes them to the protected
        /// overload.
        /// </summary>
        private void OnYValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventArgs args)
        {
            this.OnYValueChanged((MultiSliderYValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Raises YValueChanged with this control as the sender.
        /// </summary>
        protected virtual void OnYValueChanged(MultiSliderYValueChangingEventArgs e)
        {
            MultiSliderYValueChangingEventHandler a = this._yValueChanged;
            if (a != null)
            {
                a.Invoke(this, e);
            }
        }
        
        /// <summary>
        /// Converts the engine's arguments for YValueChanging and passes them to the protected
        /// overload.
        /// </summary>
        private void OnYValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventArgs args)
        {
            this.OnYValueChanging((MultiSliderYValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Raises YValueChanging to the local handlers. Subclasses can override it to act before or
        /// instead of them.
        /// </summary>
        protected virtual void OnYValueChanging(MultiSliderYValueChangingEventArgs e)
        {
            MultiSliderYValueChangingEventHandler a = this._yValueChanging;
            if (a != null)
            {
                a.Invoke(this, e);
            }
        }
    }
}
