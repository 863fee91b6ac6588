/*
 * Wraps a separate slider engine object as a templated WPF control and keeps the two in sync in
 * both directions. Each dependency property change is pushed into the engine through
 * SetInnerProperty. While that push runs, the property name is recorded, so the engine's echo
 * notification for the same name is ignored. Other engine notifications flow back through
 * OnImplementation_PropertyChanged, which copies engine values into the dependency properties and
 * then raises PropertyChanged. Engine events are re-raised as public events. The wrapper
 * subscribes to an engine event only while at least one outside handler is attached.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using Infragistics.Controls.Inputs.Implementation;
using System.ComponentModel;
using Infragistics.Themes;
using System.Windows.Markup;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Represents a slider with one or more thumbs for selecting values and ranges.
    /// </summary>
    [ContentProperty("Thumbs")]
    [TemplatePart(Name = "RootCanvas", Type = typeof(Canvas))]
    public class XamMultiSlider : Control, INotifyPropertyChanged, IWidgetExternalObject
    {
        #region Dependency Properties

        /// <summary>
        /// Identifies the <see cref="AreThumbCalloutsEnabled"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty AreThumbCalloutsEnabledProperty = DependencyPropertyUtilities.Register("AreThumbCalloutsEnabled",
                                                                                    typeof(bool),
                                                                                    typeof(XamMultiSlider),
                                                                                    false, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.AreThumbCalloutsEnabled = (bool)v, "AreThumbCalloutsEnabled"); });

        /// <summary>
        /// Defaults to null, so the engine keeps its own bar brush until one is assigned. The
        /// handler writes the new brush into the engine inside SetInnerProperty, which marks
        /// "BarBrush" as being set for the length of the write.
        /// </summary>
        public static readonly DependencyProperty BarBrushProperty = DependencyPropertyUtilities.Register("BarBrush",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.BarBrush = (Brush)v, "BarBrush"); });

        /// <summary>
        /// Defaults to 10.0. A new value is cast back to double and stored on the engine, so the
        /// registered type and the cast must stay the same or the handler throws an
        /// InvalidCastException.
        /// </summary>
        public static readonly DependencyProperty BarExtentProperty = DependencyPropertyUtilities.Register("BarExtent",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    10.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.BarExtent = (double)v, "BarExtent"); });

        /// <summary>
        /// Defaults to null. As with every forwarding handler here, the name string passed to
        /// SetInnerProperty must equal the engine's notification name, or the echo from this write
        /// would not be suppressed.
        /// </summary>
        public static readonly DependencyProperty BarOutlineProperty = DependencyPropertyUtilities.Register("BarOutline",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.BarOutline = (Brush)v, "BarOutline"); });

        /// <summary>
        /// Defaults to 0.0, so no bar outline stroke width is pushed unless the property is
        /// changed. The value is forwarded unchanged. No range check is done on this side, so
        /// negative widths reach the engine as given.
        /// </summary>
        public static readonly DependencyProperty BarStrokeThicknessProperty = DependencyPropertyUtilities.Register("BarStrokeThickness",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    0.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.BarStrokeThickness = (double)v, "BarStrokeThickness"); });

        /// <summary>
        /// Defaults to null. The callout brush is forwarded with the same guarded write used by all
        /// the other appearance properties.
        /// </summary>
        public static readonly DependencyProperty CalloutBrushProperty = DependencyPropertyUtilities.Register("CalloutBrush",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.CalloutBrush = (Brush)v, "CalloutBrush"); });

        /// <summary>
        /// Defaults to null. Any brush set here is handed to the engine's CalloutOutline inside the
        /// SetInnerProperty guard.
        /// </summary>
        public static readonly DependencyProperty CalloutOutlineProperty = DependencyPropertyUtilities.Register("CalloutOutline",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.CalloutOutline = (Brush)v, "CalloutOutline"); });

        /// <summary>
        /// Defaults to 1.0, unlike BarStrokeThickness, which defaults to 0.0. Changes go to the
        /// engine's CalloutStrokeThickness as a plain double.
        /// </summary>
        public static readonly DependencyProperty CalloutStrokeThicknessProperty = DependencyPropertyUtilities.Register("CalloutStrokeThickness",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    1.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.CalloutStrokeThickness = (double)v, "CalloutStrokeThickness"); });

        /// <summary>
        /// Typed as Brush despite its name. Defaults to null and is forwarded to the engine's
        /// CalloutTextColor, which takes a Brush as the cast shows.
        /// </summary>
        public static readonly DependencyProperty CalloutTextColorProperty = DependencyPropertyUtilities.Register("CalloutTextColor",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.CalloutTextColor = (Brush)v, "CalloutTextColor"); });

        /// <summary>
        /// Defaults to 0.0, the same as StartInset. The value is forwarded to the engine's EndInset
        /// under the name "EndInset".
        /// </summary>
        public static readonly DependencyProperty EndInsetProperty = DependencyPropertyUtilities.Register("EndInset", typeof(double), typeof(XamMultiSlider), 0.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.EndInset = (double)v, "EndInset"); });

        /// <summary>
        /// Read-only registration with default false and no change handler, so nothing is forwarded
        /// to the engine. The value only flows from the engine through
        /// OnImplementation_PropertyChanged. The key stays private, so only this class can write
        /// it.
        /// </summary>
        private static readonly DependencyPropertyKey IsCustomBarProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomBarProvided", typeof(bool), typeof(XamMultiSlider), false, null);
        /// <summary>
        /// Public identifier for reading and binding to the read-only value. Calling SetValue with
        /// this identifier instead of the private key is rejected by WPF for read-only properties.
        /// </summary>
        public static readonly DependencyProperty IsCustomBarProvidedProperty = IsCustomBarProvidedPropertyKey.DependencyProperty;

        /// <summary>
        /// Same read-only pattern as IsCustomBarProvided. It is false until the engine reports
        /// otherwise under the name "IsCustomRangeThumbProvided".
        /// </summary>
        private static readonly DependencyPropertyKey IsCustomRangeThumbProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomRangeThumbProvided", typeof(bool), typeof(XamMultiSlider), false, null);
        /// <summary>
        /// Public read-only identifier. Writes must use IsCustomRangeThumbProvidedPropertyKey.
        /// </summary>
        public static readonly DependencyProperty IsCustomRangeThumbProvidedProperty = IsCustomRangeThumbProvidedPropertyKey.DependencyProperty;

        /// <summary>
        /// Read-only flag with default false and no handler. It mirrors the engine's
        /// IsCustomShadeProvided whenever a matching or empty-name notification arrives.
        /// </summary>
        private static readonly DependencyPropertyKey IsCustomShadeProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomShadeProvided", typeof(bool), typeof(XamMultiSlider), false, null);
        /// <summary>
        /// Public read-only identifier for the shade flag.
        /// </summary>
        public static readonly DependencyProperty IsCustomShadeProvidedProperty = IsCustomShadeProvidedPropertyKey.DependencyProperty;

        /// <summary>
        /// Read-only flag with default false. Like the other three IsCustom flags, it is written
        /// only with its key, during engine-to-wrapper sync.
        /// </summary>
        private static readonly DependencyPropertyKey IsCustomThumbProvidedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsCustomThumbProvided", typeof(bool), typeof(XamMultiSlider), false, null);
        /// <summary>
        /// Public read-only identifier for the thumb flag.
        /// </summary>
        public static readonly DependencyProperty IsCustomThumbProvidedProperty = IsCustomThumbProvidedPropertyKey.DependencyProperty;

        /// <summary>
        /// Defaults to 100.0. Together with Min's default of 1.0, the default X range spans 99
        /// units. The value is forwarded to the engine's Max with no check that it exceeds Min.
        /// </summary>
        public static readonly DependencyProperty MaxProperty = DependencyPropertyUtilities.Register("Max", typeof(double), typeof(XamMultiSlider), 100.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.Max = (double)v, "Max"); });

        /// <summary>
        /// Defaults to 1.0, not 0.0 as YMin does. The constructor pushes this default into the
        /// engine explicitly. Later changes are forwarded like any other property.
        /// </summary>
        public static readonly DependencyProperty MinProperty = DependencyPropertyUtilities.Register("Min", typeof(double), typeof(XamMultiSlider), 1.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.Min = (double)v, "Min"); });

        /// <summary>
        /// The public enum value is cast to the engine's own MultiSliderOrientation. An
        /// enum-to-enum cast maps by underlying number, so both enums must keep matching numeric
        /// values for Horizontal and any other members. Default is Horizontal.
        /// </summary>
        public static readonly DependencyProperty OrientationProperty = DependencyPropertyUtilities.Register("Orientation",
                                                                                    typeof(MultiSliderOrientation),
                                                                                    typeof(XamMultiSlider),
                                                                                    MultiSliderOrientation.Horizontal, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.Orientation = (Infragistics.Controls.Inputs.Implementation.MultiSliderOrientation)(MultiSliderOrientation)v, "Orientation"); });

        /// <summary>
        /// Defaults to null. It is forwarded to the engine's RangeThumbBrush, kept separate from
        /// ThumbBrush, which styles the ordinary thumbs.
        /// </summary>
        public static readonly DependencyProperty RangeThumbBrushProperty = DependencyPropertyUtilities.Register("RangeThumbBrush",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.RangeThumbBrush = (Brush)v, "RangeThumbBrush"); });

        /// <summary>
        /// Defaults to null. It is forwarded to the engine's RangeThumbOutline inside the guarded
        /// write.
        /// </summary>
        public static readonly DependencyProperty RangeThumbOutlineProperty = DependencyPropertyUtilities.Register("RangeThumbOutline",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.RangeThumbOutline = (Brush)v, "RangeThumbOutline"); });

        /// <summary>
        /// Defaults to null. The ridge brush for the range thumb is forwarded as is, separately
        /// from ThumbRidgesBrush.
        /// </summary>
        public static readonly DependencyProperty RangeThumbRidgesBrushProperty = DependencyPropertyUtilities.Register("RangeThumbRidgesBrush",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.RangeThumbRidgesBrush = (Brush)v, "RangeThumbRidgesBrush"); });

        /// <summary>
        /// Defaults to 1.0, matching ThumbStrokeThickness. It is forwarded to the engine's
        /// RangeThumbStrokeThickness.
        /// </summary>
        public static readonly DependencyProperty RangeThumbStrokeThicknessProperty = DependencyPropertyUtilities.Register("RangeThumbStrokeThickness",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    1.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.RangeThumbStrokeThickness = (double)v, "RangeThumbStrokeThickness"); });

        /// <summary>
        /// Identifies the <see cref="StartInset"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartInsetProperty = DependencyPropertyUtilities.Register("StartInset",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    0.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.StartInset = (double)v, "StartInset"); });

        /// <summary>
        /// Defaults to double.NaN rather than a number. NaN is forwarded to the engine unchanged,
        /// and how the engine reads a NaN step is decided there, not here.
        /// </summary>
        public static readonly DependencyProperty StepProperty = DependencyPropertyUtilities.Register("Step",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    double.NaN, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.Step = (double)v, "Step"); });

        /// <summary>
        /// Defaults to null. Thumb fill changes are forwarded to the engine's ThumbBrush.
        /// </summary>
        public static readonly DependencyProperty ThumbBrushProperty = DependencyPropertyUtilities.Register("ThumbBrush",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.ThumbBrush = (Brush)v, "ThumbBrush"); });

        /// <summary>
        /// Defaults to 22.0. MeasureOverride sizes the control from the engine's ThumbHeight, so a
        /// change here also changes the desired height on the next measure.
        /// </summary>
        public static readonly DependencyProperty ThumbHeightProperty = DependencyPropertyUtilities.Register("ThumbHeight", typeof(double), typeof(XamMultiSlider), 22.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.ThumbHeight = (double)v, "ThumbHeight"); });

        /// <summary>
        /// Defaults to null. It is forwarded to the engine's ThumbOutline.
        /// </summary>
        public static readonly DependencyProperty ThumbOutlineProperty = DependencyPropertyUtilities.Register("ThumbOutline",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.ThumbOutline = (Brush)v, "ThumbOutline"); });

        /// <summary>
        /// Defaults to null. It is forwarded to the engine's ThumbRidgesBrush.
        /// </summary>
        public static readonly DependencyProperty ThumbRidgesBrushProperty = DependencyPropertyUtilities.Register("ThumbRidgesBrush",
                                                                                    typeof(Brush),
                                                                                    typeof(XamMultiSlider),
                                                                                    null, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.ThumbRidgesBrush = (Brush)v, "ThumbRidgesBrush"); });

        /// <summary>
        /// Defaults to 1.0. It is forwarded to the engine's ThumbStrokeThickness.
        /// </summary>
        public static readonly DependencyProperty ThumbStrokeThicknessProperty = DependencyPropertyUtilities.Register("ThumbStrokeThickness",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    1.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.ThumbStrokeThickness = (double)v, "ThumbStrokeThickness"); });

        /// <summary>
        /// Defaults to 22.0, the same as ThumbHeight, so default thumbs are square. Unlike
        /// ThumbHeight, it does not feed MeasureOverride.
        /// </summary>
        public static readonly DependencyProperty ThumbWidthProperty = DependencyPropertyUtilities.Register("ThumbWidth", typeof(double), typeof(XamMultiSlider), 22.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.ThumbWidth = (double)v, "ThumbWidth"); });

        /// <summary>
        /// Defaults to 15.0, while the bar's EndInset defaults to 0.0. The track inset is applied
        /// on top of the bar, as the property summary describes.
        /// </summary>
        public static readonly DependencyProperty TrackEndInsetProperty = DependencyPropertyUtilities.Register("TrackEndInset",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    15.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.TrackEndInset = (double)v, "TrackEndInset"); });

        /// <summary>
        /// Defaults to 15.0, mirroring TrackEndInset. It is forwarded to the engine's
        /// TrackStartInset.
        /// </summary>
        public static readonly DependencyProperty TrackStartInsetProperty = DependencyPropertyUtilities.Register("TrackStartInset",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    15.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.TrackStartInset = (double)v, "TrackStartInset"); });

        /// <summary>
        /// Identifies the <see cref="WindowRect"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty WindowRectProperty = DependencyPropertyUtilities.Register("WindowRect",
                                                                                    typeof(Rect),
                                                                                    typeof(XamMultiSlider),
                                                                                    new Rect(0, 0, 1, 1), (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.WindowRect = (Rect)v, "WindowRect"); });

        /// <summary>
        /// Defaults to 100.0, the same as Max. With YMin at 0.0, the default Y range spans 100
        /// units, compared with 99 for X.
        /// </summary>
        public static readonly DependencyProperty YMaxProperty = DependencyPropertyUtilities.Register("YMax", typeof(double), typeof(XamMultiSlider), 100.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.YMax = (double)v, "YMax"); });
        /// <summary>
        /// Defaults to 0.0. It is forwarded to the engine's YMin with no ordering check against
        /// YMax.
        /// </summary>
        public static readonly DependencyProperty YMinProperty = DependencyPropertyUtilities.Register("YMin", typeof(double), typeof(XamMultiSlider), 0.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.YMin = (double)v, "YMin"); });

        /// <summary>
        /// Defaults to double.NaN, like Step. The YValue remarks tie automatic range-thumb
        /// synchronization to YStep not being used.
        /// </summary>
        public static readonly DependencyProperty YStepProperty = DependencyPropertyUtilities.Register("YStep", typeof(double), typeof(XamMultiSlider), double.NaN, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.YStep = (double)v, "YStep"); });

        /// <summary>
        /// Defaults to 15.0. It is the Y-axis counterpart of TrackEndInset and is forwarded to the
        /// engine's YTrackEndInset.
        /// </summary>
        public static readonly DependencyProperty YTrackEndInsetProperty = DependencyPropertyUtilities.Register("YTrackEndInset",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    15.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.YTrackEndInset = (double)v, "YTrackEndInset"); });

        /// <summary>
        /// Defaults to 15.0. It is forwarded to the engine's YTrackStartInset.
        /// </summary>
        public static readonly DependencyProperty YTrackStartInsetProperty = DependencyPropertyUtilities.Register("YTrackStartInset",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    15.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.YTrackStartInset = (double)v, "YTrackStartInset"); });

        /// <summary>
        /// Defaults to 0.0, equal to YMin's default. The engine can also change this value, and
        /// those changes come back through OnImplementation_PropertyChanged and SetCurrentValue.
        /// </summary>
        public static readonly DependencyProperty YValueProperty = DependencyPropertyUtilities.Register("YValue",
                                                                                    typeof(double),
                                                                                    typeof(XamMultiSlider),
                                                                                    0.0, (d, e) => { XamMultiSlider.SetInnerProperty((XamMultiSlider)d, e.NewValue, (c, v) => c.Implementation.YValue = (double)v, "YValue"); });
        #endregion

        #region Lifetime

        /// <summary>
        /// Runs once per type, before the first instance is created.
        /// </summary>
        static XamMultiSlider()
        {
            // Makes WPF look up the default style keyed by this control's own type, so the
            // template that supplies RootCanvas comes from that style.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamMultiSlider), new FrameworkPropertyMetadata(typeof(XamMultiSlider)));
            // Registers the type with ThemeManager once for the whole type, not per instance.
            ThemeManager.RegisterControl(typeof(XamMultiSlider));
        }

        /// <summary>
        /// Instance wiring order matters. The engine must be stored before anything reads
        /// Implementation. The notification handler must be attached before the Min push, so that
        /// push runs under the same echo guard as later writes.
        /// </summary>
        internal XamMultiSlider(MultiSlider impl)
        {
            // Stores the engine in the readonly field. It is never replaced afterwards, so every
            // forwarding call in the class targets this one instance.
            _implementation = impl;
            // Gives the engine a back reference to this wrapper. WidgetUtilities.ToExternalObject
            // can rely on such links to map engine objects to their public counterparts.
            _implementation.ExternalObject = this;
            // The subscription is conditional. If the engine does not implement
            // INotifyPropertyChanged, engine-side changes never flow back into the dependency
            // properties.
            INotifyPropertyChanged notify = _implementation as INotifyPropertyChanged;
            if (notify != null)
            {
                // Routes engine notifications through the guard in
                // OnImplementation_PropertyChangedImpl, which drops the echo of the property
                // currently being written by SetInnerProperty.
                notify.PropertyChanged += new PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }

            // The engine does not see dependency property defaults, so the Min default is pushed
            // explicitly to keep both ranges in agreement.
            XamMultiSlider.SetInnerProperty(this, this.Min, (c, v) => c.Implementation.Min = (double)v, "Min");

            // Attaches the SizeChanged handler last, once the engine is fully connected.
            this.OnCreateImplementation();
        }

        /// <summary>
        /// Constructor
        /// </summary>
        public XamMultiSlider() : this(new MultiSlider()) { }

        #endregion //Lifetime

        #region Overrides
        #region OnApplyTemplate

        /// <summary>
        /// When overridden in a derived class, is invoked whenever application code or internal processes (such as a rebuilding layout pass) call ApplyTemplate. In simplest terms, this means the method is called just before a UI element displays in an application. For more information, see Remarks.
        /// </summary>
        public override void OnApplyTemplate()
        {
            // Calls the base method first so the template is applied before its parts are looked
            // up.
            base.OnApplyTemplate();

            // The "as" cast yields null when the template has no element named RootCanvas or that
            // element is not a Canvas. The null is then passed on unchanged.
            Canvas container = base.GetTemplateChild("RootCanvas") as Canvas;

            // Calls the engine directly rather than the public ProvideContainer wrapper. The
            // effect is the same single forward call.
            this.Implementation.ProvideContainer(container);
        }

        #endregion //OnApplyTemplate

        #region MeasureOverride
        /// <summary>
        /// Measures the child elements of a <see cref="XamMultiSlider" /> in anticipation of arranging them during the <see cref="ArrangeOverride"/> pass.
        /// </summary>
        /// <param name="constraint">An upper limit <see cref="Size" /> that should not be exceeded.</param>
        /// <returns>
        /// A <see cref="Size" /> that represents the size that is required to arrange child content.
        /// </returns>
        protected override Size MeasureOverride(Size constraint)
        {
            // Ignores the constraint and the orientation. It asks for zero width and a height five
            // units taller than the engine's ThumbHeight, so a thumb height of 22 yields a desired
            // size of 0 by 27.
            return new Size(0, this.Implementation.ThumbHeight + 5);
        }
        #endregion //MeasureOverride

        #endregion //Overrides

        #region Properties
        #region Public Properties

        #region Thumbs
        /// <summary>
        /// Gets the thumbs...
        /// </summary>
        [JsonAPITreatAsCollection]
        public MultiSliderThumbCollection Thumbs
        {
            // Read-only. Each get converts the engine's thumb collection into its public form.
            // Because of the ContentProperty attribute, XAML child elements are added to whatever
            // this getter returns.
            get { return (MultiSliderThumbCollection)WidgetUtilities.ToExternalObject(this.Implementation.Thumbs); }
        }
        #endregion Thumbs

        #region AreThumbCalloutsEnabled
        /// <summary>
        /// Gets or sets whether thumb callouts are enabled.
        /// </summary>
        public bool AreThumbCalloutsEnabled
        {
            // Reads the dependency property, not the engine. The two agree once sync in either
            // direction has run.
            get { return (bool)this.GetValue(XamMultiSlider.AreThumbCalloutsEnabledProperty); }
            // SetValue triggers the registered handler, which copies the value into the engine
            // under the SetInnerProperty guard.
            set { this.SetValue(XamMultiSlider.AreThumbCalloutsEnabledProperty, value); }
        }
        #endregion //AreThumbCalloutsEnabled

        #region BarBrush
        /// <summary>
        /// Gets or sets the brush to use on the bar.
        /// </summary>
        public Brush BarBrush
        {
            get { return (Brush)this.GetValue(XamMultiSlider.BarBrushProperty); }
            set { this.SetValue(XamMultiSlider.BarBrushProperty, value); }
        }
        #endregion //BarBrush

        #region BarExtent
        /// <summary>
        /// Gets or sets the height or width of the bar, depending on the orientation.
        /// </summary>
        public double BarExtent
        {
            get { return (double)this.GetValue(XamMultiSlider.BarExtentProperty); }
            set { this.SetValue(XamMultiSlider.BarExtentProperty, value); }
        }
        #endregion //BarExtent

        #region BarOutline
        /// <summary>
        /// Gets or sets the outline to use on the bar.
        /// </summary>
        public Brush BarOutline
        {
            get { return (Brush)this.GetValue(XamMultiSlider.BarOutlineProperty); }
            set { this.SetValue(XamMultiSlider.BarOutlineProperty, value); }
        }
        #endregion //BarOutline

        #region BarStrokeThickness
        /// <summary>
        /// Gets or sets the thickness of the outline stroke for bar.
        /// </summary>
        public double BarStrokeThickness
        {
            get { return (double)this.GetValue(XamMultiSlider.BarStrokeThicknessProperty); }
            set { this.SetValue(XamMultiSlider.BarStrokeThicknessProperty, value); }
        }
        #endregion //BarStrokeThickness

        #region CalloutBrush
        /// <summary>
        /// Gets or sets the brush to use on the callouts.
        /// </summary>
        public Brush CalloutBrush
        {
            get { return (Brush)this.GetValue(XamMultiSlider.CalloutBrushProperty); }
            set { this.SetValue(XamMultiSlider.CalloutBrushProperty, value); }
        }
        #endregion //CalloutBrush

        #region CalloutOutline
        /// <summary>
        /// Gets or sets the outline to use on the callouts.
        /// </summary>
        public Brush CalloutOutline
        {
            get { return (Brush)this.GetValue(XamMultiSlider.CalloutOutlineProperty); }
            set { this.SetValue(XamMultiSlider.CalloutOutlineProperty, value); }
        }
        #endregion //CalloutOutline

        #region CalloutStrokeThickness
        /// <summary>
        /// Gets or sets the thickness of the outline stroke for the callouts.
        /// </summary>
        public double CalloutStrokeThickness
        {
            get { return (double)this.GetValue(XamMultiSlider.CalloutStrokeThicknessProperty); }
            set { this.SetValue(XamMultiSlider.CalloutStrokeThicknessProperty, value); }
        }
        #endregion //CalloutStrokeThickness

        #region CalloutTextColor
        /// <summary>
        /// Gets or sets the text color to use on the callouts.
        /// </summary>
        public Brush CalloutTextColor
        {
            get { return (Brush)this.GetValue(XamMultiSlider.CalloutTextColorProperty); }
            set { this.SetValue(XamMultiSlider.CalloutTextColorProperty, value); }
        }
        #endregion //CalloutTextColor

        #region EndInset
        /// <summary>
        /// Gets or sets the value to use to inset the end of the bar relative to the component.
        /// </summary>
        public double EndInset
        {
            get { return (double)this.GetValue(XamMultiSlider.EndInsetProperty); }
            set { this.SetValue(XamMultiSlider.EndInsetProperty, value); }
        }
        #endregion //EndInset

        #region IsCustomBarProvided
        /// <summary>
        /// Gets if the bar is custom
        /// </summary>
        public bool IsCustomBarProvided
        {
            get { return (bool)this.GetValue(XamMultiSlider.IsCustomBarProvidedProperty); }
            // Writes go through the private key because the property is registered read-only. The
            // engine-to-wrapper sync writes the same way.
            private set { this.SetValue(XamMultiSlider.IsCustomBarProvidedPropertyKey, value);  }
        }
        #endregion //IsCustomBarProvided

        #region IsCustomRangeThumbProvided
        /// <summary>
        /// Gets if the rangeThumb is custom
        /// </summary>
        public bool IsCustomRangeThumbProvided
        {
            get { return (bool)this.GetValue(XamMultiSlider.IsCustomRangeThumbProvidedProperty); }
            private set { this.SetValue(XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey, value);  }
        }
        #endregion //IsCustomRangeThumbProvided

        #region IsCustomShadeProvided
        /// <summary>
        /// Gets if the Shade is custom
        /// </summary>
        public bool IsCustomShadeProvided
        {
            get { return (bool)this.GetValue(XamMultiSlider.IsCustomShadeProvidedProperty); }
            private set { this.SetValue(XamMultiSlider.IsCustomShadeProvidedPropertyKey, value);  }
        }
        #endregion //IsCustomShadeProvided

        #region IsCustomThumbProvided
        /// <summary>
        /// Gets if the thumb is custom
        /// </summary>
        public bool IsCustomThumbProvided
        {
            get { return (bool)this.GetValue(XamMultiSlider.IsCustomThumbProvidedProperty); }
            private set { this.SetValue(XamMultiSlider.IsCustomThumbProvidedPropertyKey, value);  }
        }
        #endregion //IsCustomThumbProvided

        #region Max
        /// <summary>
        /// Gets or sets the max value for the range...
        /// </summary>
        public double Max
        {
            get { return (double)this.GetValue(XamMultiSlider.MaxProperty); }
            set { this.SetValue(XamMultiSlider.MaxProperty, value); }
        }
        #endregion //Max

        #region Min
        /// <summary>
        /// Gets or sets the min value for the range and step...
        /// </summary>
        public double Min
        {
            // Returns the dependency property value. Its default of 1.0 was pushed to the engine
            // in the constructor, so both start equal.
            get { return (double)this.GetValue(XamMultiSlider.MinProperty); }
            set { this.SetValue(XamMultiSlider.MinProperty, value); }
        }
        #endregion //Min

        #region Orientation
        /// <summary>
        /// Gets the orientation for the MultiSlider...
        /// </summary>
        public MultiSliderOrientation Orientation
        {
            // Returns the public enum. OnImplementation_PropertyChanged converts the engine's
            // orientation back with the reverse numeric cast.
            get { return (MultiSliderOrientation)this.GetValue(XamMultiSlider.OrientationProperty); }
            set { this.SetValue(XamMultiSlider.OrientationProperty, value); }
        }
        #endregion //Orientation

        #region RangeThumbBrush
        /// <summary>
        /// Gets or sets the brush to use on the rangeThumb.
        /// </summary>
        public Brush RangeThumbBrush
        {
            get { return (Brush)this.GetValue(XamMultiSlider.RangeThumbBrushProperty); }
            set { this.SetValue(XamMultiSlider.RangeThumbBrushProperty, value); }
        }
        #endregion //RangeThumbBrush

        #region RangeThumbOutline
        /// <summary>
        /// Gets or sets the outline to use on the rangeThumb.
        /// </summary>
        public Brush RangeThumbOutline
        {
            get { return (Brush)this.GetValue(XamMultiSlider.RangeThumbOutlineProperty); }
            set { this.SetValue(XamMultiSlider.RangeThumbOutlineProperty, value); }
        }
        #endregion //RangeThumbOutline

        #region RangeThumbRidgesBrush
        /// <summary>
        /// Gets or sets the brush to use for drawing the ridges on the rangeThumb.
        /// </summary>
        public Brush RangeThumbRidgesBrush
        {
            get { return (Brush)this.GetValue(XamMultiSlider.RangeThumbRidgesBrushProperty); }
            set { this.SetValue(XamMultiSlider.RangeThumbRidgesBrushProperty, value); }
        }
        #endregion //RangeThumbRidgesBrush

        #region RangeThumbStrokeThickness
        /// <summary>
        /// Gets or sets the thickness of the outline stroke for rangeThumb.
        /// </summary>
        public double RangeThumbStrokeThickness
        {
            get { return (double)this.GetValue(XamMultiSlider.RangeThumbStrokeThicknessProperty); }
            set { this.SetValue(XamMultiSlider.RangeThumbStrokeThicknessProperty, value); }
        }
        #endregion //RangeThumbStrokeThickness
        #region StartInset
        /// <summary>
        /// Gets or sets the value to use to inset the start of the bar relative to the component.
        /// </summary>
        public double StartInset
        {
            get { return (double)this.GetValue(XamMultiSlider.StartInsetProperty); }
            set { this.SetValue(XamMultiSlider.StartInsetProperty, value); }
        }
        #endregion //StartInset

        #region Step
        /// <summary>
        /// Gets or sets the value to use for the smallest increment/decrement to x.
        /// </summary>
        public double Step
        {
            // May return NaN, which is the registered default, so callers doing arithmetic with
            // Step must handle NaN.
            get { return (double)this.GetValue(XamMultiSlider.StepProperty); }
            set { this.SetValue(XamMultiSlider.StepProperty, value); }
        }
        #endregion //Step

        #region ThumbBrush
        /// <summary>
        /// Gets or sets the brush to use on the thumb.
        /// </summary>
        public Brush ThumbBrush
        {
            get { return (Brush)this.GetValue(XamMultiSlider.ThumbBrushProperty); }
            set { this.SetValue(XamMultiSlider.ThumbBrushProperty, value); }
        }
        #endregion //ThumbBrush

        #region ThumbHeight
        /// <summary>
        /// Gets or sets the height of the thumb.
        /// </summary>
        public double ThumbHeight
        {
            // Reading here can differ briefly from the engine value that MeasureOverride uses,
            // until a change has been forwarded.
            get { return (double)this.GetValue(XamMultiSlider.ThumbHeightProperty); }
            set { this.SetValue(XamMultiSlider.ThumbHeightProperty, value); }
        }
        #endregion //ThumbHeight

        #region ThumbOutline
        /// <summary>
        /// Gets or sets the outline to use on the thumb.
        /// </summary>
        public Brush ThumbOutline
        {
            get { return (Brush)this.GetValue(XamMultiSlider.ThumbOutlineProperty); }
            set { this.SetValue(XamMultiSlider.ThumbOutlineProperty, value); }
        }
        #endregion //ThumbOutline

        #region ThumbRidgesBrush
        /// <summary>
        /// Gets or sets the brush to use for drawing the ridges on the thumb.
        /// </summary>
        public Brush ThumbRidgesBrush
        {
            get { return (Brush)this.GetValue(XamMultiSlider.ThumbRidgesBrushProperty); }
            set { this.SetValue(XamMultiSlider.ThumbRidgesBrushProperty, value); }
        }
        #endregion //ThumbRidgesBrush

        #region ThumbStrokeThickness
        /// <summary>
        /// Gets or sets the thickness of the outline stroke for thumb.
        /// </summary>
        public double ThumbStrokeThickness
        {
            get { return (double)this.GetValue(XamMultiSlider.ThumbStrokeThicknessProperty); }
            set { this.SetValue(XamMultiSlider.ThumbStrokeThicknessProperty, value); }
        }
        #endregion //ThumbStrokeThickness

        #region ThumbWidth
        /// <summary>
        /// Gets or sets the width of the thumb.
        /// </summary>
        public double ThumbWidth
        {
            get { return (double)this.GetValue(XamMultiSlider.ThumbWidthProperty); }
            set { this.SetValue(XamMultiSlider.ThumbWidthProperty, value); }
        }
        #endregion //ThumbWidth

        #region TrackEndInset
        /// <summary>
        /// Gets or sets the value to use to inset the end of the track relative to the component (bar).
        /// </summary>
        public double TrackEndInset
        {
            get { return (double)this.GetValue(XamMultiSlider.TrackEndInsetProperty); }
            set { this.SetValue(XamMultiSlider.TrackEndInsetProperty, value); }
        }
        #endregion //TrackEndInset

        #region TrackStartInset
        /// <summary>
        /// Gets or sets the value to use to inset the start of the track relative to the component (bar).
        /// </summary>
        public double TrackStartInset
        {
            get { return (double)this.GetValue(XamMultiSlider.TrackStartInsetProperty); }
            set { this.SetValue(XamMultiSlider.TrackStartInsetProperty, value); }
        }
        #endregion //TrackStartInset

        #region WindowRect
        /// <summary>
        /// Gets or sets the relative window range to zoom to/from.
        /// </summary>
        /// <value>The window rect.</value>
        public Rect WindowRect
        {
            // Default is the unit rectangle at 0,0 with size 1 by 1. The setter forwards the whole
            // Rect at once.
            get { return (Rect)this.GetValue(XamMultiSlider.WindowRectProperty); }
            set { this.SetValue(XamMultiSlider.WindowRectProperty, value); }
        }
        #endregion //WindowRect

        /// <summary>
        /// Gets or sets the maximum value of the vertical axis of the MultiSlider.
        /// </summary>
        public double YMax
        {
            get { return (double)this.GetValue(XamMultiSlider.YMaxProperty); }
            set { this.SetValue(XamMultiSlider.YMaxProperty, value); }
        }
        /// <summary>
        /// Gets or sets the minimum value of the vertical axis of the MultiSlider.
        /// </summary>
        public double YMin
        {
            get { return (double)this.GetValue(XamMultiSlider.YMinProperty); }
            set { this.SetValue(XamMultiSlider.YMinProperty, value); }
        }
        /// <summary>
        /// Gets or sets step along the vertical axis of the MultiSlider.
        /// </summary>
        public double YStep
        {
            get { return (double)this.GetValue(XamMultiSlider.YStepProperty); }
            set { this.SetValue(XamMultiSlider.YStepProperty, value); }
        }

        #region YTrackEndInset
        /// <summary>
        /// Gets or sets the value to use to inset the end of the track relative to the component (bar).
        /// </summary>
        public double YTrackEndInset
        {
            get { return (double)this.GetValue(XamMultiSlider.YTrackEndInsetProperty); }
            set { this.SetValue(XamMultiSlider.YTrackEndInsetProperty, value); }
        }
        #endregion //YTrackEndInset

        #region YTrackStartInset
        /// <summary>
        /// Gets or sets the value to use to inset the start of the track relative to the component (bar).
        /// </summary>
        public double YTrackStartInset
        {
            get { return (double)this.GetValue(XamMultiSlider.YTrackStartInsetProperty); }
            set { this.SetValue(XamMultiSlider.YTrackStartInsetProperty, value); }
        }
        #endregion //YTrackStartInset
        
        #region YValue
        /// <summary>
        /// Gets or sets the value along the y-axis of a MultiSlider.
        /// </summary>
        /// <remarks>If not using YStep, the value of this property is synchronized automatically with the range thumb between YMin and YMax.</remarks>
        public double YValue
        {
            // Engine-driven changes arrive through SetCurrentValue, which replaces the effective
            // value while leaving any existing binding on YValue in place.
            get { return (double)this.GetValue(XamMultiSlider.YValueProperty); }
            set { this.SetValue(XamMultiSlider.YValueProperty, value); }
        }
        #endregion //YValue
        #endregion //Public Properties
        #region Internal Properties

        /// <summary>
        /// Exposes the engine to the static forwarding lambdas, which receive the control and call
        /// c.Implementation.
        /// </summary>
        internal MultiSlider Implementation
        {
            get { return this._implementation; }
        }

        /// <summary>
        /// Explicit interface implementation, so the engine is reachable through
        /// IWidgetExternalObject without being part of the public surface.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }
        #endregion // Internal Properties
        #endregion // Properties

        #region INotifyPropertyChanged Members
        /// <summary>
        /// Notifies when a property on a data object has changed. Leveraged by data binding. Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Custom accessors store handlers in _propertyChanged, which OnPropertyChanged reads.
            add { this._propertyChanged += value; }
            // Removing a handler that was never added leaves the delegate unchanged, as standard
            // delegate subtraction does.
            remove { this._propertyChanged -= value; }
        }

        /// <summary>
        /// Raises the <see cref="PropertyChanged" /> event when a property value has changed
        /// </summary>
        /// <param name="propertyName">The property name for the property whose property value has changed.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copies the delegate to a local first, so a handler removed on another thread between
            // the null check and the call cannot cause a null invocation.
            PropertyChangedEventHandler handler = this._propertyChanged;

            if (handler != null)
            {
                // Sends the wrapper as the sender. An empty propertyName, as passed by
                // OnImplementation_PropertyChanged, means all properties changed under the
                // INotifyPropertyChanged convention.
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        #endregion // INotifyPropertyChanged Members

        #region Event wrappers
        
        /// <summary>
        /// Bridges the engine event. It converts the engine's event args into the public args type
        /// and raises the public event with the wrapper as sender.
        /// </summary>
        private void OnResolvingToolTipValue(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventArgs args)
        {
            // The cast assumes ToExternalObject returns the public
            // MultiSliderResolvingToolTipValueEventArgs for these args. Any other result throws
            // InvalidCastException.
            this.OnResolvingToolTipValue((MultiSliderResolvingToolTipValueEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Event raised when a tooltip has a value to be resolved.
        /// </summary>
        public event MultiSliderResolvingToolTipValueEventHandler ResolvingToolTipValue
        {
            // Subscribes to the engine only on the transition from no handlers to at least one, so
            // the engine raises into the wrapper only while someone is listening.
            add
            {
                // Takes a snapshot before the change, so the null test below can tell whether this
                // is the first handler.
                MultiSliderResolvingToolTipValueEventHandler oldHandler = _resolvingToolTipValue;

                _resolvingToolTipValue += value;
                // Adding a second handler leaves oldHandler non-null, so the engine subscription
                // is made only once.
                if (this._resolvingToolTipValue != null && oldHandler == null)
                {
                    this.Implementation.ResolvingToolTipValue += new Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventHandler(this.OnResolvingToolTipValue);
                }
            } 
            // Unsubscribes from the engine only when the last public handler goes away.
            remove
            {
                MultiSliderResolvingToolTipValueEventHandler oldHandler = _resolvingToolTipValue;

                _resolvingToolTipValue -= value;
                if (this._resolvingToolTipValue == null && oldHandler != null)
                {
                    // A new delegate built from the same target and method counts as equal under
                    // delegate equality, so this removes the subscription added in the add
                    // accessor.
                    this.Implementation.ResolvingToolTipValue -= new Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventHandler(this.OnResolvingToolTipValue);
                }
            }
        }

        /// <summary>
        /// We need a way to allow the Default WPF controls to react to the event we have on the control.
        /// We need to invoke the registered event handler here.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnResolvingToolTipValue(MultiSliderResolvingToolTipValueEventArgs e)
        {
            // Reads the field into a local before the null check, the same copy-then-invoke
            // pattern used in OnPropertyChanged.
            MultiSliderResolvingToolTipValueEventHandler h = this._resolvingToolTipValue;
            // Raises with the wrapper as sender. A derived class that overrides this method
            // without calling the base suppresses the public event.
            if (h != null) h(this, e);
        }
            
                    
        /// <summary>
        /// Bridges the engine's ThumbValueChanged. It uses the same
        /// MultiSliderThumbValueChangingEventArgs type as the changing event.
        /// </summary>
        private void OnThumbValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs args)
        {
            // Converts the engine args to the public args before invoking, so handlers receive the
            // public wrapper type.
            this.OnThumbValueChanged((MultiSliderThumbValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Event raised when a thumb value has changed.
        /// </summary>
        public event MultiSliderThumbValueChangingEventHandler ThumbValueChanged
        {
            // Lazy engine subscription, following the same first-handler rule as
            // ResolvingToolTipValue.
            add
            {
                MultiSliderThumbValueChangingEventHandler oldHandler = _thumbValueChanged;

                _thumbValueChanged += value;
                // True only when the list was empty before this add and holds at least one handler
                // now.
                if (this._thumbValueChanged != null && oldHandler == null)
                {
                    this.Implementation.ThumbValueChanged += new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanged);
                }
            } 
            // Detaches from the engine once _thumbValueChanged drops back to null.
            remove
            {
                MultiSliderThumbValueChangingEventHandler oldHandler = _thumbValueChanged;

                _thumbValueChanged -= value;
                if (this._thumbValueChanged == null && oldHandler != null)
                {
                    this.Implementation.ThumbValueChanged -= new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanged);
                }
            }
        }

        /// <summary>
        /// We need a way to allow the Default WPF controls to react to the event we have on the control.
        /// We need to invoke the registered event handler here.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnThumbValueChanged(MultiSliderThumbValueChangingEventArgs e)
        {
            // Copy-then-invoke of the stored handler list.
            MultiSliderThumbValueChangingEventHandler h = this._thumbValueChanged;
            if (h != null) h(this, e);
        }
            
                    
        /// <summary>
        /// Bridges the engine's ThumbValueChanging. It converts args in the same way as
        /// ThumbValueChanged.
        /// </summary>
        private void OnThumbValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs args)
        {
            this.OnThumbValueChanging((MultiSliderThumbValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Event raised when a thumb value is changing.
        /// </summary>
        public event MultiSliderThumbValueChangingEventHandler ThumbValueChanging
        {
            // Subscribes to the engine's ThumbValueChanging on the first public handler.
            add
            {
                MultiSliderThumbValueChangingEventHandler oldHandler = _thumbValueChanging;

                _thumbValueChanging += value;
                if (this._thumbValueChanging != null && oldHandler == null)
                {
                    this.Implementation.ThumbValueChanging += new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanging);
                }
            } 
            // Unsubscribes from the engine when the last handler is removed.
            remove
            {
                MultiSliderThumbValueChangingEventHandler oldHandler = _thumbValueChanging;

                _thumbValueChanging -= value;
                if (this._thumbValueChanging == null && oldHandler != null)
                {
                    this.Implementation.ThumbValueChanging -= new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventHandler(this.OnThumbValueChanging);
                }
            }
        }

        /// <summary>
        /// We need a way to allow the Default WPF controls to react to the event we have on the control.
        /// We need to invoke the registered event handler here.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnThumbValueChanging(MultiSliderThumbValueChangingEventArgs e)
        {
            // Invokes the public ThumbValueChanging handlers with the wrapper as sender.
            MultiSliderThumbValueChangingEventHandler h = this._thumbValueChanging;
            if (h != null) h(this, e);
        }
            
                    
        /// <summary>
        /// Bridges the engine's YValueChanged. It uses the same MultiSliderYValueChangingEventArgs
        /// type as YValueChanging.
        /// </summary>
        private void OnYValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventArgs args)
        {
            this.OnYValueChanged((MultiSliderYValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Event raised when the yvalue changes.
        /// </summary>
        public event MultiSliderYValueChangingEventHandler YValueChanged
        {
            // Lazy subscription to the engine's YValueChanged, tracked through _yValueChanged.
            add
            {
                MultiSliderYValueChangingEventHandler oldHandler = _yValueChanged;

                _yValueChanged += value;
                if (this._yValueChanged != null && oldHandler == null)
                {
                    this.Implementation.YValueChanged += new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanged);
                }
            } 
            // Detach rule for YValueChanged, mirroring the add accessor.
            remove
            {
                MultiSliderYValueChangingEventHandler oldHandler = _yValueChanged;

                _yValueChanged -= value;
                if (this._yValueChanged == null && oldHandler != null)
                {
                    this.Implementation.YValueChanged -= new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanged);
                }
            }
        }

        /// <summary>
        /// We need a way to allow the Default WPF controls to react to the event we have on the control.
        /// We need to invoke the registered event handler here.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnYValueChanged(MultiSliderYValueChangingEventArgs e)
        {
            // Invokes the public YValueChanged handlers.
            MultiSliderYValueChangingEventHandler h = this._yValueChanged;
            if (h != null) h(this, e);
        }
            
                    
        /// <summary>
        /// Bridges the engine's YValueChanging to the public event after converting the args.
        /// </summary>
        private void OnYValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventArgs args)
        {
            this.OnYValueChanging((MultiSliderYValueChangingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        
        /// <summary>
        /// Event raised when the yvalue is changing.
        /// </summary>
        public event MultiSliderYValueChangingEventHandler YValueChanging
        {
            // Subscribes to the engine's YValueChanging on the first handler.
            add
            {
                MultiSliderYValueChangingEventHandler oldHandler = _yValueChanging;

                _yValueChanging += value;
                if (this._yValueChanging != null && oldHandler == null)
                {
                    this.Implementation.YValueChanging += new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanging);
                }
            } 
            // Unsubscribes from the engine's YValueChanging on the last removal.
            remove
            {
                MultiSliderYValueChangingEventHandler oldHandler = _yValueChanging;

                _yValueChanging -= value;
                if (this._yValueChanging == null && oldHandler != null)
                {
                    this.Implementation.YValueChanging -= new Infragistics.Controls.Inputs.Implementation.MultiSliderYValueChangingEventHandler(this.OnYValueChanging);
                }
            }
        }

        /// <summary>
        /// We need a way to allow the Default WPF controls to react to the event we have on the control.
        /// We need to invoke the registered event handler here.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnYValueChanging(MultiSliderYValueChangingEventArgs e)
        {
            // Invokes the public YValueChanging handlers.
            MultiSliderYValueChangingEventHandler h = this._yValueChanging;
            if (h != null) h(this, e);
        }
        #endregion // Event wrappers

        #region Methods


        #region Public Methods
        #region Flush

        ///<summary>
        ///Flush the current values.
        ///</summary>
        public void Flush()
        {
            // Passes straight through to the engine's Flush. This wrapper holds no values of its
            // own to flush.
            this.Implementation.Flush();
        }

        #endregion // Flush

        #region OnAttachedToUI
        /// <summary>
        /// Called when [attached to UI].
        /// </summary>
        public void OnAttachedToUI()
        {
            // Pure forward to the engine. This control does not call it by itself, so hosts call
            // it when appropriate.
            this.Implementation.OnAttachedToUI();
        }
        #endregion // OnAttachedToUI

        #region OnDetachedFromUI
        /// <summary>
        /// Called when [detached from UI].
        /// </summary>
        public void OnDetachedFromUI()
        {
            // Pure forward to the engine's OnDetachedFromUI.
            this.Implementation.OnDetachedFromUI();
        }
        #endregion // OnDetachedFromUI

        #endregion // Public Methods
        #region Private Methods

        /// <summary>
        /// Called once from the constructor. It attaches the size handler that tells the engine
        /// about layout size changes.
        /// </summary>
        private void OnCreateImplementation()
        {
            // The handler is never removed. It is attached to the control's own event, so the
            // subscription lives as long as the control.
            SizeChanged += this.XamZoomSlider_SizeChanged;            
        }

        /// <summary>
        /// Entry point for every engine notification. It filters out the echo of a write this
        /// wrapper is making, then hands the name to OnImplementation_PropertyChanged.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // OK, we set our value - since we implement the notification, we do not have to react to our own notification, do a compare
            // since this may be called concurrently
            if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
            {
                // Skips the sync only when the notified name equals the one currently being
                // written. Notifications about other properties raised during that write, such as
                // a related value the engine adjusts, still flow back.
                return;
            }
            // A null or empty name falls through to here and triggers the full resync.
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Generic over T so the static lambdas can accept the concrete control type. It saves the
        /// previous guard value and restores it afterwards, so a nested write for another property
        /// still leaves the outer name in place.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamMultiSlider
        {
            // Holds the outer guard, which is null when no write is in progress.
            var valWas = d._innerPropertyBeingSet;
            // Set before the engine setter runs, so any synchronous notification the setter raises
            // for this name is dropped.
            d._innerPropertyBeingSet = propertyName;
            try
            {
                // The setter casts newValue to the engine's type, so a wrongly typed value throws
                // here. The finally block still restores the guard.
                setter(d, newValue);
            }
            finally
            {
                // Restoring in finally keeps the guard from getting stuck on a name after an
                // exception, which would otherwise silence later notifications for that property.
                d._innerPropertyBeingSet = valWas;
            }
        }


        /// <summary>
        /// Two phases. First it copies engine values into the dependency properties, either all of
        /// them for an empty name or just the named one. Then it raises PropertyChanged only for
        /// names it recognizes. Because the sync writes fire the forwarding handlers, those writes
        /// run back into the engine under the SetInnerProperty guard.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // sync the value from the object
            // some properties are read only or can be assinged incorrect values such as PropertyName in which case we wont set it from the object            
            if (string.IsNullOrEmpty(propertyName))
            {
                // reset all properties
                this.SetCurrentValue(XamMultiSlider.AreThumbCalloutsEnabledProperty, this.Implementation.AreThumbCalloutsEnabled);
                // SetCurrentValue is used for writable properties so that bindings set by the app
                // survive a sync from the engine.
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
                // identifier, so the private key and SetValue are used instead.
                this.SetValue(XamMultiSlider.IsCustomBarProvidedPropertyKey, this.Implementation.IsCustomBarProvided);
                this.SetValue(XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey, this.Implementation.IsCustomRangeThumbProvided);
                this.SetValue(XamMultiSlider.IsCustomShadeProvidedPropertyKey, this.Implementation.IsCustomShadeProvided);
                this.SetValue(XamMultiSlider.IsCustomThumbProvidedPropertyKey, this.Implementation.IsCustomThumbProvided);
                this.SetCurrentValue(XamMultiSlider.MaxProperty, this.Implementation.Max);
                this.SetCurrentValue(XamMultiSlider.MinProperty, this.Implementation.Min);
                // Reverse numeric enum cast from the engine's orientation to the public enum.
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
                // One case per dependency property. The names must match the engine's notification
                // strings exactly, or that property stops syncing.
                switch (propertyName) { 
                  case "AreThumbCalloutsEnabled":
                        this.SetCurrentValue(XamMultiSlider.AreThumbCalloutsEnabledProperty, this.Implementation.AreThumbCalloutsEnabled);
                        break;
                  case "BarBrush":
                        this.SetCurrentValue(XamMultiSlider.BarBrushProperty, this.Implementation.BarBrush);
                        break;
                  case "BarExtent":
                        this.SetCurrentValue(XamMultiSlider.BarExtentProperty, this.Implementation.BarExtent);
                        break;
                  case "BarOutline":
                        this.SetCurrentValue(XamMultiSlider.BarOutlineProperty, this.Implementation.BarOutline);
                        break;
                  case "BarStrokeThickness":
                        this.SetCurrentValue(XamMultiSlider.BarStrokeThicknessProperty, this.Implementation.BarStrokeThickness);
                        break;
                  case "CalloutBrush":
                        this.SetCurrentValue(XamMultiSlider.CalloutBrushProperty, this.Implementation.CalloutBrush);
                        break;
                  case "CalloutOutline":
                        this.SetCurrentValue(XamMultiSlider.CalloutOutlineProperty, this.Implementation.CalloutOutline);
                        break;
                  case "CalloutStrokeThickness":
                        this.SetCurrentValue(XamMultiSlider.CalloutStrokeThicknessProperty, this.Implementation.CalloutStrokeThickness);
                        break;
                  case "CalloutTextColor":
                        this.SetCurrentValue(XamMultiSlider.CalloutTextColorProperty, this.Implementation.CalloutTextColor);
                        break;
                  case "EndInset":
                        this.SetCurrentValue(XamMultiSlider.EndInsetProperty, this.Implementation.EndInset);
                        break;
                  // The IsCustom flags are synced the same way in the single-name path as in the
                  // full reset, through their keys.
                  case "IsCustomBarProvided":
                        this.SetValue(XamMultiSlider.IsCustomBarProvidedPropertyKey, this.Implementation.IsCustomBarProvided);
                        break;
                  case "IsCustomRangeThumbProvided":
                        this.SetValue(XamMultiSlider.IsCustomRangeThumbProvidedPropertyKey, this.Implementation.IsCustomRangeThumbProvided);
                        break;
                  case "IsCustomShadeProvided":
                        this.SetValue(XamMultiSlider.IsCustomShadeProvidedPropertyKey, this.Implementation.IsCustomShadeProvided);
                        break;
                  case "IsCustomThumbProvided":
                        this.SetValue(XamMultiSlider.IsCustomThumbProvidedPropertyKey, this.Implementation.IsCustomThumbProvided);
                        break;
                  case "Max":
                        this.SetCurrentValue(XamMultiSlider.MaxProperty, this.Implementation.Max);
                        break;
                  case "Min":
                        this.SetCurrentValue(XamMultiSlider.MinProperty, this.Implementation.Min);
                        break;
                  case "Orientation":
                        this.SetCurrentValue(XamMultiSlider.OrientationProperty, (MultiSliderOrientation)this.Implementation.Orientation);
                        break;
                  case "RangeThumbBrush":
                        this.SetCurrentValue(XamMultiSlider.RangeThumbBrushProperty, this.Implementation.RangeThumbBrush);
                        break;
                  case "RangeThumbOutline":
                        this.SetCurrentValue(XamMultiSlider.RangeThumbOutlineProperty, this.Implementation.RangeThumbOutline);
                        break;
                  case "RangeThumbRidgesBrush":
                        this.SetCurrentValue(XamMultiSlider.RangeThumbRidgesBrushProperty, this.Implementation.RangeThumbRidgesBrush);
                        break;
                  case "RangeThumbStrokeThickness":
                        this.SetCurrentValue(XamMultiSlider.RangeThumbStrokeThicknessProperty, this.Implementation.RangeThumbStrokeThickness);
                        break;
                  case "StartInset":
                        this.SetCurrentValue(XamMultiSlider.StartInsetProperty, this.Implementation.StartInset);
                        break;
                  case "Step":
                        this.SetCurrentValue(XamMultiSlider.StepProperty, this.Implementation.Step);
                        break;
                  case "ThumbBrush":
                        this.SetCurrentValue(XamMultiSlider.ThumbBrushProperty, this.Implementation.ThumbBrush);
                        break;
                  case "ThumbHeight":
                        this.SetCurrentValue(XamMultiSlider.ThumbHeightProperty, this.Implementation.ThumbHeight);
                        break;
                  case "ThumbOutline":
                        this.SetCurrentValue(XamMultiSlider.ThumbOutlineProperty, this.Implementation.ThumbOutline);
                        break;
                  case "ThumbRidgesBrush":
                        this.SetCurrentValue(XamMultiSlider.ThumbRidgesBrushProperty, this.Implementation.ThumbRidgesBrush);
                        break;
                  case "ThumbStrokeThickness":
                        this.SetCurrentValue(XamMultiSlider.ThumbStrokeThicknessProperty, this.Implementation.ThumbStrokeThickness);
                        break;
                  case "ThumbWidth":
                        this.SetCurrentValue(XamMultiSlider.ThumbWidthProperty, this.Implementation.ThumbWidth);
                        break;
                  case "TrackEndInset":
                        this.SetCurrentValue(XamMultiSlider.TrackEndInsetProperty, this.Implementation.TrackEndInset);
                        break;
                  case "TrackStartInset":
                        this.SetCurrentValue(XamMultiSlider.TrackStartInsetProperty, this.Implementation.TrackStartInset);
                        break;
                  case "WindowRect":
                        this.SetCurrentValue(XamMultiSlider.WindowRectProperty, this.Implementation.WindowRect);
                        break;
                  case "YMax":
                        this.SetCurrentValue(XamMultiSlider.YMaxProperty, this.Implementation.YMax);
                        break;
                  case "YMin":
                        this.SetCurrentValue(XamMultiSlider.YMinProperty, this.Implementation.YMin);
                        break;
                  case "YStep":
                        this.SetCurrentValue(XamMultiSlider.YStepProperty, this.Implementation.YStep);
                        break;
                  case "YTrackEndInset":
                        this.SetCurrentValue(XamMultiSlider.YTrackEndInsetProperty, this.Implementation.YTrackEndInset);
                        break;
                  case "YTrackStartInset":
                        this.SetCurrentValue(XamMultiSlider.YTrackStartInsetProperty, this.Implementation.YTrackStartInset);
                        break;
                  case "YValue":
                        this.SetCurrentValue(XamMultiSlider.YValueProperty, this.Implementation.YValue);
                        break;
                    // Unknown names, including "Thumbs", skip the value sync, since Thumbs is not
                    // a dependency property.
                    default: break;
                }
            }

            // specialized property change support and force a specific property 
            if (string.IsNullOrEmpty(propertyName))
            {
                // reset all properties
                OnPropertyChanged("");
                // Returns after the empty-name notification, so no second PropertyChanged is
                // raised for the same change.
                return;
            }
            else 
            {
                // This switch only decides whether to raise. Every listed name breaks out of the
                // switch so the event fires, and it also includes "Thumbs", which had no value to
                // sync.
                switch (propertyName) { 
                    case "AreThumbCalloutsEnabled":
                        break;
                    case "BarBrush":
                        break;
                    case "EndInset":
                        break;
                    case "BarExtent":
                        break;
                    case "BarOutline":
                        break;
                    case "StartInset":
                        break;
                    case "ThumbBrush":
                        break;
                    case "ThumbWidth":
                        break;
                    case "WindowRect":
                        break;
                    case "BarStrokeThickness":
                        break;
                    case "CalloutBrush":
                        break;
                    case "ThumbOutline":
                        break;
                    case "CalloutOutline":
                        break;
                    case "YTrackEndInset":
                        break;
                    case "CalloutStrokeThickness":
                        break;
                    case "CalloutTextColor":
                        break;
                    case "ThumbRidgesBrush":
                        break;
                    case "YTrackStartInset":
                        break;
                    case "IsCustomBarProvided":
                        break;
                    case "IsCustomRangeThumbProvided":
                        break;
                    case "IsCustomShadeProvided":
                        break;
                    case "IsCustomThumbProvided":
                        break;
                    case "RangeThumbRidgesBrush":
                        break;
                    case "Max":
                        break;
                    case "Min":
                        break;
                    case "Orientation":
                        break;
                    case "ThumbHeight":
                        break;
                    case "RangeThumbBrush":
                        break;
                    case "TrackStartInset":
                        break;
                    case "RangeThumbOutline":
                        break;
                    case "RangeThumbStrokeThickness":
                        break;
                    case "Step":
                        break;
                    case "YMax":
                        break;
                    case "YMin":
                        break;
                    // Lets a change to the thumb collection reach PropertyChanged listeners even
                    // though nothing was copied above.
                    case "Thumbs":
                        break;
                    case "YValue":
                        break;
                    case "ThumbStrokeThickness":
                        break;
                    case "TrackEndInset":
                        break;
                    case "YStep":
                        break;
                    // Names not listed raise nothing, so a new engine property needs a case here
                    // before bindings on the wrapper hear about it.
                    default: return;
              }
            }
            // Raised after the dependency property has already been updated, so listeners reading
            // the property see the new value.
            OnPropertyChanged(propertyName);
        }
        #region ProvideContainer

        /// <summary>
        /// Provides the canvas that hosts the slider's visuals.
        /// </summary>
        /// <param name="canvas">The container canvas.</param>
        public void ProvideContainer(Canvas canvas)
        {
            // Public form of the call OnApplyTemplate makes. It lets a caller supply a different
            // host Canvas.
            this.Implementation.ProvideContainer(canvas);
        }
        #endregion // ProvideContainer
        #region TrackDirty

        /// <summary>
        /// Called when [track dirty].
        /// </summary>
        public void TrackDirty()
        {
            // Pure forward to the engine's TrackDirty.
            this.Implementation.TrackDirty();
        }
        #endregion //TrackDirty

        #region XamZoomSlider_SizeChanged
        /// <summary>
        /// Handler attached in OnCreateImplementation. It ignores the event args and only tells the
        /// engine that a size change happened.
        /// </summary>
        private void XamZoomSlider_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // The engine gets no size values here, only the notification.
            this.Implementation.NotifySizeChanged();
        }
        #endregion // XamZoomSlider_SizeChanged
        #endregion // Private Methods
        #endregion // Methods

        #region Member Variables



        /// <summary>
        /// Backing list for PropertyChanged, read by OnPropertyChanged.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Public handlers for ResolvingToolTipValue. Its null or non-null state decides whether
        /// the wrapper is subscribed to the engine.
        /// </summary>
        private MultiSliderResolvingToolTipValueEventHandler _resolvingToolTipValue;
        /// <summary>
        /// Public ThumbValueChanged handlers. Null means the engine event is not subscribed.
        /// </summary>
        private MultiSliderThumbValueChangingEventHandler _thumbValueChanged;
        /// <summary>
        /// Public ThumbValueChanging handlers, tracked the same way.
        /// </summary>
        private MultiSliderThumbValueChangingEventHandler _thumbValueChanging;
        /// <summary>
        /// Public YValueChanged handlers.
        /// </summary>
        private MultiSliderYValueChangingEventHandler _yValueChanged;
        /// <summary>
        /// Public YValueChanging handlers.
        /// </summary>
        private MultiSliderYValueChangingEventHandler _yValueChanging;
        /// <summary>
        /// The wrapped engine. It is assigned once in the constructor and shared by every
        /// forwarding call and lambda.
        /// </summary>
        internal readonly MultiSlider _implementation;
        #endregion //Member Variables
        /// <summary>
        /// Name of the property whose value SetInnerProperty is currently writing into the engine,
        /// or null when no write is in progress. It is protected, so derived classes can read or
        /// change the echo guard.
        /// </summary>
        protected string _innerPropertyBeingSet;

    }
}
