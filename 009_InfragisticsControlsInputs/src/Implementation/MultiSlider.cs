/*
 * Implements the model and pointer logic of a slider that carries any number of thumbs, laid out
 * horizontally, vertically, or across a two-dimensional area where one slider-wide Y value moves
 * with the X thumbs. OnViewportChanged derives an inset area and a track area from the host size.
 * Thumb, range and bar positions are fractions from 0 to 1 mapped onto that track, both when
 * UpdateVisuals places the visuals held by MultiSliderView and when GetHitArea tests the pointer.
 * Mouse handlers turn pointer movement into fractional pushes on the dragged item, refresh
 * callouts and flush the view, and releasing a thumb raises the value events. Change-tracked
 * setters go through OnPropertyChanged, whose PropertyUpdated switch re-lays out, restyles or
 * marks the track dirty before PropertyChanged is raised, and TrackDirty with UpdateVisuals forms
 * a dirty-flag pair so layout is recomputed only after something marks it stale.
 */
using Infragistics;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows;
 
namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// Thumbs is the markup content property, so thumb elements declared as children in XAML are
    /// added to the thumb collection and pass through Thumbs_CollectionChanged like any other
    /// addition.
    /// </summary>
    [ContentProperty("Thumbs")]
    [WidgetDependencyProperty]
    [Widget("MultiSlider")]
    [WidgetElement]
    [WpfWidget("XamMultiSlider")]
    [XamWrapper]
    [MainWidget("MultiSlider")]
    internal class MultiSlider : IWidgetInternalObject, ISliderTrackOwner, INotifyPropertyChanged
    {
        public MultiSlider()
        {
            // Subscribing first means adds and removes reported by the thumb collection reach
            // Thumbs_CollectionChanged, which sets owners, creates or drops thumb visuals and
            // marks the track dirty.
            Thumbs.CollectionChanged += Thumbs_CollectionChanged;
            // A non-null drag record with HitArea None is the idle state: OnMouseMove tests
            // HitArea, not null, to decide whether a drag is running, and OnMouseLeftButtonUp
            // restores this same idle record.
            this.CurrentDragging = new MultiSliderHitInfo();
            this.CurrentDragging.HitArea = MultiSliderVisualArea.None;
            // Rect.Empty marks that no size has been reported yet; OnInsetsChanged and
            // OnOrientationChanged test Viewport.IsEmpty and skip the layout until
            // OnViewportChanged supplies a real rectangle.
            this.Viewport = Rect.Empty;
            this.InsetViewport = Rect.Empty;
            this.TrackViewport = Rect.Empty;
            // The view gets a reference back to this slider and must exist before the next line,
            // which asks it for the fallback callout font that GetCalloutFontInfo uses while
            // ThumbCalloutTextStyle is null.
            this.View = new MultiSliderView(this);
            this.DefaultThumbCalloutTextStyle = this.View.GetDefaultThumbCalloutTextStyle();
        }
    
        #region ExternalObject Pattern
        /// <summary>
        /// Wrapper exposed to outside code; while this field is null the interface getter below
        /// falls back to CreateExternalObject.
        /// </summary>
        internal XamMultiSlider ExternalObject;
    
        /// <summary>
        /// Builds a wrapper around this instance and calls its OnImplementation_PropertyChanged
        /// hook once before returning it; being virtual, a subclass can supply a different wrapper.
        /// </summary>
        internal virtual XamMultiSlider CreateExternalObject()
        {
            XamMultiSlider externalObject = new XamMultiSlider(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }
    
        object IWidgetInternalObject.ExternalObject
        {
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }
    #endregion
        /// <summary>
        /// Created with the instance and never replaced, since Thumbs has no setter; the
        /// constructor's CollectionChanged subscription depends on this one collection staying in
        /// place.
        /// </summary>
        private MultiSliderThumbCollection _thumbs = new MultiSliderThumbCollection();
        /// <summary>
        /// Range entries are laid out by UpdateVisuals, restyled by UpdateRangeThumbVisuals and
        /// hit-tested by GetHitArea after the individual thumbs have been tested.
        /// </summary>
        private List<MultiSliderTrackThumbRange> _ranges = new List<MultiSliderTrackThumbRange>();
   
        #region Public Properties
    
        #region Thumbs
    
        /// <summary>
        /// Callers add and remove items on this collection rather than assigning a new one, and
        /// those changes flow through Thumbs_CollectionChanged.
        /// </summary>
        [DontObfuscate]
        [JsonAPITreatAsCollection]
        [WidgetDependencyProperty(false)]
        [LogicalChildren]
        public MultiSliderThumbCollection Thumbs
        {
            get
            {
                return this._thumbs;
            }
        }
        #endregion // Thumbs
    
        const string PanTransitionDurationPropertyName = "PanTransitionDuration";
        private int _panTransitionDuration = 500;
    
        #endregion
    
        #region Protected Properties
    
        #region Ranges
    
        /// <summary>
        /// Exposes the live list to derived classes; adding an entry here does not call TrackDirty
        /// by itself, so the range is placed on the next UpdateVisuals pass after something else
        /// marks the track dirty.
        /// </summary>
        protected List<MultiSliderTrackThumbRange> Ranges
        {
            get
            {
                return this._ranges;
            }
        }
        #endregion // Ranges
    
        /// <summary>
        /// Owns the rendered visuals, mouse capture, cursors and text measurement; this class
        /// computes geometry and style and writes them into the visuals the view hands back.
        /// </summary>
        protected MultiSliderView View { get; set; }
        #endregion
    
        #region Public Methods
    
        #region OnDetachedFromUI
    
        /// <summary>
        /// Forwarded to the view unchanged; thumbs, viewports and property values on this slider
        /// stay as they are.
        /// </summary>
        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }
        #endregion // OnDetachedFromUI
    
        #region OnAttachedToUI
    
        /// <summary>
        /// Counterpart of OnDetachedFromUI, likewise handled entirely by the view.
        /// </summary>
        [DontObfuscate]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }
        #endregion // OnAttachedToUI
    
        #endregion
    
        #region INotifyPropertyChanged Members
    
        /// <summary>
        /// Raised by OnPropertyChanged after PropertyUpdated has run, so a handler already sees
        /// derived values such as ActualYPosition updated.
        /// </summary>
        [WidgetHighFrequencyEvent]
        public event PropertyChangedEventHandler PropertyChanged;
        #endregion
    
        #region Min
    
        const string MinPropertyName = "Min";
        /// <summary>
        /// Lower end of the value scale; Min and Max convert between values and 0..1 positions in
        /// the ISliderTrackOwner methods, and a change marks the track dirty through
        /// PropertyUpdated. No ordering against Max is enforced here.
        /// </summary>
        [WidgetDefaultNumber(1d)]
        public double Min
        {
            get
            {
                return this._min;
            }
            set
            {
                double oldValue = this._min;
                
    
                this._min = value;
                if(oldValue != _min)
	            {
		            this.OnPropertyChanged(MinPropertyName, oldValue, this._min);
	            }
            }
        }
        private double _min;
        #endregion // Min
    
        #region Max
    
        const string MaxPropertyName = "Max";
        private double _max = 100d;
        /// <summary>
        /// Upper end of the value scale. When Max equals Min, each conversion that divides by Max -
        /// Min has a zero divisor, which in double arithmetic yields an infinity or NaN rather than
        /// an exception.
        /// </summary>
        [WidgetDefaultNumber(100d)]
        public double Max
        {
            get
            {
                return this._max;
            }
            set
            {
                double oldValue = this._max;
                
    
                this._max = value;
                if(oldValue != _max)
	            {
		            this.OnPropertyChanged(MaxPropertyName, oldValue, this._max);
	            }
            }
        }
        #endregion // Max
    
        #region Step
    
        const string StepPropertyName = "Step";
        private double _step = double.NaN;
        /// <summary>
        /// NaN means no snapping, so UpdateActualPosition passes positions through unchanged.
        /// Because NaN never equals itself, assigning NaN while the step is already NaN still
        /// passes the inequality check and raises PropertyChanged. Step has no case in
        /// PropertyUpdated, so a new step only affects positions snapped afterwards.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double Step
        {
            get
            {
                return this._step;
            }
            set
            {
                double oldValue = this._step;
                this._step = value;
                if(oldValue != this._step)
	            {
		            this.OnPropertyChanged(StepPropertyName, oldValue, this._step);
	            }
            }
        }
    
    
        #endregion // Step
    
        #region YMax
    
        const string YMaxPropertyName = "YMax";
        private double _yMax = 100d;
        /// <summary>
        /// YMin and YMax scale the shared Y position in UpdateYThumbValue and UpdateYThumbPosition;
        /// neither has a PropertyUpdated case, so changing them does not rescale a YValue or
        /// YPosition already set.
        /// </summary>
        [WidgetDefaultNumber(100d)]
        public double YMax
        {
            get
            {
                return this._yMax;
            }
            set
            {
                double oldValue = this._yMax;
                
    
                this._yMax = value;
                if(oldValue != this._yMax)
	            {
		            this.OnPropertyChanged(YMaxPropertyName, oldValue, this._yMax);
	            }
            }
        }
        #endregion // YMax
    
        #region YMin
    
        const string YMinPropertyName = "YMin";
        private double _yMin = 0.0;
        /// <summary>
        /// With this default of 0 and YMax at 100, YValue is YPosition times 100; a position of
        /// 0.25 gives 25.
        /// </summary>
        [WidgetDefaultNumber(0.0)]
        public double YMin
        {
            get
            {
                return this._yMin;
            }
            set
            {
                double oldValue = this._yMin;
                
    
                this._yMin = value;
                if(oldValue != this._yMin)
	            {
		            this.OnPropertyChanged(YMinPropertyName, oldValue, this._yMin);
	            }
            }
        }
        #endregion // YMin
    
        #region YStep
    
        const string YStepPropertyName = "YStep";
        private double _yStep = double.NaN;
        /// <summary>
        /// Snap interval for the Y axis used by UpdateActualYPosition; NaN turns snapping off and,
        /// as with Step, reassigning NaN still raises PropertyChanged.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double YStep
        {
            get
            {
                return this._yStep;
            }
            set
            {
                double oldValue = this._yStep;
                this._yStep = value;
                if(oldValue != this._yStep)
	            {
		            this.OnPropertyChanged(YStepPropertyName, oldValue, this._yStep);
	            }
            }
        }
    
    
        #endregion // YStep
    
        #region ResolvingToolTipValue
    
    
        /// <summary>
        /// Lets a handler replace callout content: UpdateThumbTooltip seeds Value with the thumb's
        /// 0..1 ActualPosition and shows whatever Value holds after the handler returns.
        /// </summary>
        [WidgetHighFrequencyEvent]
        public event MultiSliderResolvingToolTipValueEventHandler ResolvingToolTipValue;
        #endregion // ResolvingToolTipValue
        #region OnViewportChange
    
        /// <summary>
        /// Rebuilds three nested rectangles from the host area: Viewport is the full area,
        /// InsetViewport removes StartInset and EndInset along the slider axis, and TrackViewport
        /// also removes the track insets. Example for Horizontal with a 300x40 area at the origin
        /// and default insets: InsetViewport is 0,0,300,40 and TrackViewport is 15,0,270,40, so a
        /// position of 0.5 lands at x 150.
        /// </summary>
        internal void OnViewportChanged(double left, double top, double width, double height)
        {
            this.Viewport = new Rect(left, top, width, height);
    
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                // Math.Max clamps at zero because a WPF Rect cannot have a negative width; insets
                // wider than the area collapse the band to zero width instead of throwing.
                double hasianWidth = Math.Max(0.0, this.Viewport.Width - (this.StartInset + this.EndInset));
                
                this.InsetViewport = new Rect(this.Viewport.Left + this.StartInset,
                this.Viewport.Top,
                hasianWidth,
                this.Viewport.Height);
                
    
                double trackWidth = Math.Max(0.0, this.InsetViewport.Width - (this.TrackStartInset + this.TrackEndInset));
                
                this.TrackViewport = new Rect(this.InsetViewport.Left + this.TrackStartInset,
                this.InsetViewport.Top,
                trackWidth,
                this.InsetViewport.Height);
                
            }
            else if (Orientation == MultiSliderOrientation.TwoDimensional)
            {
                // The two-dimensional layout insets X exactly as the horizontal case does, while
                // the Y track insets are removed only at the track level, so InsetViewport keeps
                // the full height.
                double hasianWidth = Math.Max(0.0, Viewport.Width - (StartInset + EndInset));
                
                InsetViewport = new Rect(Viewport.Left + StartInset,
                Viewport.Top,
                hasianWidth,
                Viewport.Height);
                
                double trackWidth = Math.Max(0.0, InsetViewport.Width - (TrackStartInset + TrackEndInset));
                // Example: an inset area 200 high with the default Y track insets of 15 gives a
                // track 170 high starting 15 below the inset top, so ActualYPosition 0 maps to its
                // top edge and 1 to its bottom.
                double trackHeight = Math.Max(0.0, InsetViewport.Height - (YTrackStartInset + YTrackEndInset));
                
                TrackViewport = new Rect(InsetViewport.Left + TrackStartInset,
                InsetViewport.Top + YTrackStartInset,
                trackWidth,
                trackHeight);
                
            }
            else
            {
                // Vertical orientation applies StartInset, EndInset, TrackStartInset and
                // TrackEndInset along Y, so the same properties shrink height instead of width and
                // position 0 sits at the top of the track.
                this.InsetViewport = new Rect(this.Viewport.Left,
                this.Viewport.Top + this.StartInset,
                this.Viewport.Width,
                Math.Max(0.0, this.Viewport.Height - (this.StartInset + this.EndInset)));
                
    
                this.TrackViewport = new Rect(this.InsetViewport.Left,
                this.InsetViewport.Top + this.TrackStartInset,
                this.InsetViewport.Width,
                Math.Max(0.0, this.InsetViewport.Height - (this.TrackStartInset + this.TrackEndInset)));
                
    
            }
    
            // The layout change only marks the track stale; thumbs, ranges and the bar are
            // repositioned on the next UpdateVisuals pass.
            this.TrackDirty();
        }
        #endregion // OnViewportChange
    
        #region UpdateVisuals
    
        /// <summary>
        /// Does nothing unless TrackDirty has run since the last pass. The flag is cleared before
        /// any visual is touched, so a TrackDirty raised during the update leaves it set for the
        /// following pass instead of being lost. Thumbs are placed first, then ranges, then the
        /// bar.
        /// </summary>
        internal void UpdateVisuals()
        {
            if (this._trackDirty == false)
            {
                return;
            }
    
            this._trackDirty = false;
    
    
            IMultiSliderTrackBarVisual barVisual = this.View.BarVisual;
    
            for (int i = 0; i < Thumbs.Count; i++)
            {
                this.UpdateThumb(this.View.GetThumbVisual(Thumbs[i]), Thumbs[i]);
            }
    
            for (int i = 0; i < this.Ranges.Count; i++)
            {
                this.UpdateRangeThumb(this.View.GetRangeVisual(Ranges[i]), Ranges[i]);
            }
    
            this.UpdateBar(barVisual);
        }
        #endregion UpdateVisuals
    
        #region WindowRect
    
        const string WindowRectPropertyName = "WindowRect";
        /// <summary>
        /// Starts as the unit rectangle. WindowRect has no case in PropertyUpdated, so setting it
        /// only raises PropertyChanged; Rect equality compares all four components, so assigning an
        /// equal rectangle raises nothing.
        /// </summary>
        private Rect _windowRect = new Rect(0, 0, 1, 1);
    
        private bool IgnoreWindowChange { get; set; }
        public Rect WindowRect
        {
            get
            {
                return this._windowRect;
            }
            set
            {
                Rect oldValue = this._windowRect;
                
    
                this._windowRect = value;
                if(oldValue != this._windowRect)
	            {
		            this.OnPropertyChanged(WindowRectPropertyName, oldValue, this._windowRect);
	            }
            }
        }
        #endregion // WindowRect
    
        #region YValue
    
        const string YValuePropertyName = "YValue";
        private double _yValue;
        /// <summary>
        /// Value on the YMin..YMax scale, kept in step with YPosition by PropertyUpdated; assigning
        /// it moves the two-dimensional thumb row through YPosition and ActualYPosition and raises
        /// YValueChanging through OnYValueUpdated.
        /// </summary>
        [WidgetDefaultNumber(0.0)]
        public double YValue
        {
            get
            {
                return this._yValue;
            }
            set
            {
                double oldValue = this._yValue;
                
    
                this._yValue = value;
                if(oldValue != this._yValue)
	            {
		            this.OnPropertyChanged(YValuePropertyName, oldValue, this._yValue);
	            }
            }
        }
        #endregion // YValue
    
        #region YPosition
    
        const string YPositionPropertyName = "YPosition";
        private double _yPosition;
        /// <summary>
        /// Unsnapped 0..1 fraction along the Y track. PushY keeps drag updates within 0..1, but a
        /// direct assignment is stored as given; each change recomputes ActualYPosition and, unless
        /// YValue started the chain, YValue.
        /// </summary>
        [WidgetDefaultNumber(0.0)]
        internal double YPosition
        {
            get
            {
                return this._yPosition;
            }
            set
            {
                double oldValue = this._yPosition;
                
    
                this._yPosition = value;
                if(oldValue != this._yPosition)
	            {
		            this.OnPropertyChanged(YPositionPropertyName, oldValue, this._yPosition);
	            }
            }
        }
        #endregion // YPosition
        #region ActualYPosition
    
        const string ActualYPositionPropertyName = "ActualYPosition";
        private double _actualYPosition;
        /// <summary>
        /// YPosition after YStep snapping; this is the value that places the thumbs, the bar and
        /// the thumb hit rectangles in the two-dimensional layout.
        /// </summary>
        [WidgetDefaultNumber(0.0)]
        internal double ActualYPosition
        {
            get
            {
                return this._actualYPosition;
            }
            set
            {
                double oldValue = this._actualYPosition;
                
    
                this._actualYPosition = value;
                if(oldValue != this._actualYPosition)
	            {
		            this.OnPropertyChanged(ActualYPositionPropertyName, oldValue, this._actualYPosition);
	            }
            }
        }
        #endregion
    
        #region UserInteractivity
    
        /// <summary>
        /// Latest hit-test result from any mouse handler; EnsureCursor reads it to pick the cursor
        /// and OnMouseLeftButtonDown reads it to decide whether to start a drag.
        /// </summary>
        private MultiSliderHitInfo CurrentHitArea
        {
            get;
            set;
        }
    
        /// <summary>
        /// Hit area captured at mouse-down that later moves act on, even after the pointer leaves
        /// that area; mouse-up resets it to a None record.
        /// </summary>
        private MultiSliderHitInfo CurrentDragging
        {
            get;
            set;
        }
    
        private Point StartDragPosition
        {
            get;
            set;
        }
    
        /// <summary>
        /// Pointer position of the previous drag step; each drag handler measures its delta from
        /// here and then overwrites it, so deltas are incremental rather than measured from the
        /// press point.
        /// </summary>
        private Point LastDragPosition
        {
            get;
            set;
        }
    
        /// <summary>
        /// Ends any drag. Releasing a thumb reports its final value by raising ThumbValueChanging
        /// and then ThumbValueChanged with the thumb's current Value, plus YValueChanging and
        /// YValueChanged in the two-dimensional layout; releasing a range thumb only releases
        /// capture. Hover is then refreshed at the release point, the drag record returns to idle
        /// and the callouts are hidden.
        /// </summary>
        internal void OnMouseLeftButtonUp(Point point, bool isFinger)
        {
            MultiSliderThumb subjectThumb = null;
            if (this.CurrentDragging != null && this.CurrentDragging.HitArea != MultiSliderVisualArea.None)
            {
                if (this.CurrentDragging.HitArea == MultiSliderVisualArea.Thumb)
                {
                    subjectThumb = this.CurrentDragging.HitThumb;
                }
    
                // Capture is taken at mouse-down for draggable areas, so it is released for any
                // active drag, range drags included.
                this.View.ReleaseMouseCapture();
            }
    
            if (subjectThumb != null)
            {
                if (this.ThumbValueChanging != null)
                {
                    this.ThumbValueChanging(this, new MultiSliderThumbValueChangingEventArgs() { Value = subjectThumb.Value, Thumb = subjectThumb });
                }
    
                if (this.ThumbValueChanged != null)
                {
                    this.ThumbValueChanged(this, new MultiSliderThumbValueChangingEventArgs() { Value = subjectThumb.Value, Thumb = subjectThumb });
                }
    
                if (this.Orientation == MultiSliderOrientation.TwoDimensional)
                {
                    if (this.YValueChanging != null)
                    {
                        this.YValueChanging(this, new MultiSliderYValueChangingEventArgs() { Value = this.YValue });
                    }
    
                    if (this.YValueChanged != null)
                    {
                        this.YValueChanged(this, new MultiSliderYValueChangingEventArgs() { Value = this.YValue });
                    }
                }
            }
    
            // Hover is recomputed at the release point so the next EnsureCursor reflects what now
            // lies under the pointer rather than the item that was dragged.
            this.CurrentHitArea = this.GetHitArea(point, isFinger);
            this.CurrentDragging = new MultiSliderHitInfo();
            this.CurrentDragging.HitArea = MultiSliderVisualArea.None;
    
            this.DismissTooltips();
        }
    
        /// <summary>
        /// Hides the callouts and only asks the view to redraw; TrackDirty is not called, so thumb,
        /// range and bar positions are not recomputed.
        /// </summary>
        private void DismissTooltips()
        {
            this.View.ForCalloutVisuals(delegate(IMultiSliderTrackThumbCalloutVisual c)
            {
                c.IsVisible = false;
            });
            this.View.MakeDirty();
        }
    
        /// <summary>
        /// Only refreshes the hover hit area; no thumb moves here.
        /// </summary>
        internal void OnMouseWheel(Point point, double v)
        {
            this.CurrentHitArea = this.GetHitArea(point, false);
        }
    
        /// <summary>
        /// Returns true when the press is handled. A press on a thumb or range thumb starts a drag
        /// and captures the mouse so later moves still arrive outside the control, while a press on
        /// nothing returns false. The press point becomes both the start and last drag position, so
        /// the first OnMouseMove measures its delta from there.
        /// </summary>
        internal bool OnMouseLeftButtonDown(Point point, bool isFinger)
        {
            this.CurrentHitArea = this.GetHitArea(point, isFinger);
    
            if (this.CurrentHitArea == null ||
                this.CurrentHitArea.HitArea == MultiSliderVisualArea.None)
            {
                return false;
            }
    
            if (this.IsDraggable(this.CurrentHitArea))
            {
                this.StartDraggingArea(point, this.CurrentHitArea);
                this.View.GetMouseCapture();
                return true;
            }
            else if (this.IsClickable(this.CurrentHitArea))
            {
                return this.OnAreaClicked(point, this.CurrentHitArea);
            }
    
            return false;
        }
    
        private bool OnAreaClicked(Point point, MultiSliderHitInfo area)
        {
            if (area == null)
            {
                return false;
            }
    
            switch (area.HitArea)
            {
            }
    
            return false;
        }
    
        /// <summary>
        /// The hit record itself becomes the drag record, so the thumb or range it names stays the
        /// target for the rest of the gesture.
        /// </summary>
        private void StartDraggingArea(Point point, MultiSliderHitInfo currentHitArea)
        {
            this.CurrentDragging = currentHitArea;
            this.StartDragPosition = point;
            this.LastDragPosition = point;
        }
    
        /// <summary>
        /// _trackDirty gates UpdateVisuals. The two _during flags break the YPosition and YValue
        /// recursion in PropertyUpdated: while one side is being applied, the other side's case
        /// skips writing back to it.
        /// </summary>
        private bool _trackDirty;
        private bool _duringYPositionUpdate;
        private bool _duringYValueUpdate;
    
        /// <summary>
        /// Setting these properties does not mark the track dirty; OnViewportChanged assigns all
        /// three and then calls TrackDirty itself.
        /// </summary>
        protected internal Rect Viewport { get; set; }
        protected internal Rect InsetViewport { get; set; }
        /// <summary>
        /// The rectangle onto which 0..1 positions map, both for drawing and hit testing and for
        /// turning drag deltas in pixels into fractions.
        /// </summary>
        protected internal Rect TrackViewport { get; set; }
    
        /// <summary>
        /// Thumbs and range thumbs are draggable; the bar and a None hit are not.
        /// </summary>
        private bool IsDraggable(MultiSliderHitInfo area)
        {
            if (area == null)
            {
                return false;
            }
    
            switch (area.HitArea)
            {
                case MultiSliderVisualArea.Thumb:
                case MultiSliderVisualArea.RangeThumb:
                    return true;
            }
    
            return false;
        }
    
        private bool IsClickable(MultiSliderHitInfo area)
        {
            if (area == null)
            {
                return false;
            }
    
            switch (area.HitArea)
            {
            }
    
            return false;
        }
    
        /// <summary>
        /// Hover is refreshed on each move. During a drag the move goes to the orientation's drag
        /// method and the method returns before EnsureCursor, so the cursor set by hovering before
        /// the press is kept even when the pointer leaves the thumb.
        /// </summary>
        internal void OnMouseMove(Point point)
        {
    
            this.CurrentHitArea = this.GetHitArea(point, false);
    
    
            if (this.CurrentDragging != null)
            {
                if (this.CurrentDragging.HitArea != MultiSliderVisualArea.None)
                {
                    if (this.Orientation == MultiSliderOrientation.Horizontal)
                    {
                        this.OnHorizontalDrag(point);
                    }
                    else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
                    {
                        this.OnTwoDimensionalDrag(point);
                    }
                    else
                    {
                        this.OnVerticalDrag(point);
                    }
    
                    return;
                }
            }
    
            this.EnsureCursor();
        }
    
        /// <summary>
        /// Turns pixel movement into track fractions on both axes: X moves the dragged thumb or
        /// range through Push, and Y moves the slider-wide YPosition through PushY, so all thumbs
        /// share one Y. Example: on a 270x170 track, moving 27 px right and 17 px down pushes 0.1
        /// on X and 0.1 on Y.
        /// </summary>
        private void OnTwoDimensionalDrag(Point point)
        {
            double xDelta = point.X - LastDragPosition.X;
            double yDelta = point.Y - LastDragPosition.Y;
    
            LastDragPosition = point;
    
            // Dividing by the track size converts pixels into the same 0..1 units that thumbs and
            // YPosition use; a zero-size track makes the delta infinite or NaN.
            xDelta = xDelta / TrackViewport.Width;
            yDelta = yDelta / TrackViewport.Height;
    
            if (CurrentDragging == null)
            {
                return;
            }
    
            switch (CurrentDragging.HitArea)
            {
                case MultiSliderVisualArea.Thumb:
                    CurrentDragging.HitThumb.Push(xDelta);
                    this.PushY(yDelta);
                    // The callout follows the thumb's new position before Flush sends the changed
                    // visuals to the view.
                    UpdateThumbTooltip(CurrentDragging.HitThumb);
                    this.Flush();
                    break;
    
                case MultiSliderVisualArea.RangeThumb:
                    CurrentDragging.HitRange.Push(xDelta);
                    this.PushY(yDelta);
                    // A range drag moves both of its thumbs, so both ends get their callouts
                    // refreshed.
                    UpdateThumbTooltip(CurrentDragging.HitRange.LowerThumb);
                    UpdateThumbTooltip(CurrentDragging.HitRange.HigherThumb);
                    this.Flush();
                    break;
            }
        }
    
        /// <summary>
        /// Limits the move so YPosition stays within 0..1 and returns the amount actually applied.
        /// Example: at 0.9 a push of 0.3 is cut to 0.1, leaving YPosition at 1.0; at 0.05 a push of
        /// -0.2 becomes -0.05. Setting YPosition then snaps ActualYPosition and updates YValue
        /// through PropertyUpdated.
        /// </summary>
        private double PushY(double amount)
        {
            if (YPosition + amount > 1.0)
            {
                amount = 1.0 - YPosition;
            }
            if (YPosition + amount < 0.0)
            {
                amount = -YPosition;
            }
            YPosition += amount;
            return amount;
        }
    
        /// <summary>
        /// Range thumbs get a hand cursor; thumbs get a cursor matching the axes they move on,
        /// up-down for Vertical, all-way for TwoDimensional and left-right otherwise; anything else
        /// resets to the default cursor.
        /// </summary>
        private void EnsureCursor()
        {
            if (this.CurrentHitArea != null && this.CurrentHitArea.HitArea == MultiSliderVisualArea.RangeThumb)
            {
                this.View.EnsureHandCursor();
            }
            else
            {
                if (this.CurrentHitArea != null && this.CurrentHitArea.HitArea == MultiSliderVisualArea.Thumb)
                {
                    if (this.Orientation == MultiSliderOrientation.Vertical)
                    {
                        this.View.EnsureUpDownCursor();
                    }
                    else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
                    {
                        this.View.EnsureAllWayCursor();
                    }
                    else
                    {
                        this.View.EnsureLeftRightCursor();
                    }
                }
                else
                {
                    this.View.EnsureDefaultCursor();
                }
            }
        }
    
        /// <summary>
        /// Same scheme as the horizontal drag but measured on Y against the track height, so moving
        /// down increases the position; 34 px on a 170 px track pushes 0.2.
        /// </summary>
        private void OnVerticalDrag(Point point)
        {
            double delta = point.Y - LastDragPosition.Y;
    
            delta = delta / TrackViewport.Height;
    
            LastDragPosition = point;
            if (CurrentDragging == null)
            {
                return;
            }
    
            switch (CurrentDragging.HitArea)
            {
                case MultiSliderVisualArea.Thumb:
                    CurrentDragging.HitThumb.Push(delta);
                    UpdateThumbTooltip(CurrentDragging.HitThumb);
                    this.Flush();
                    break;
    
                case MultiSliderVisualArea.RangeThumb:
                    CurrentDragging.HitRange.Push(delta);
                    UpdateThumbTooltip(CurrentDragging.HitRange.LowerThumb);
                    UpdateThumbTooltip(CurrentDragging.HitRange.HigherThumb);
                    this.Flush();
                    break;
            }
        }
    
        /// <summary>
        /// Shows a callout only while AreThumbCalloutsEnabled is true. The default content is the
        /// thumb's 0..1 ActualPosition, not its value on the Min..Max scale, so a thumb halfway
        /// along shows 0.5 unless a ResolvingToolTipValue handler replaces it. The pixel position
        /// is the thumb centre along the track axis, computed as in UpdateThumb.
        /// </summary>
        private void UpdateThumbTooltip(MultiSliderThumb thumb)
        {
            double position, pixelPosition;
            // Horizontal and two-dimensional layouts share this branch because both place thumbs
            // along X.
            if (this.Orientation == MultiSliderOrientation.Horizontal ||
                this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                position = thumb.ActualPosition;
                pixelPosition = (thumb.ActualPosition * this.TrackViewport.Width) + this.TrackViewport.Left;
    
                if (this.AreThumbCalloutsEnabled)
                {
                    object value = position;
                    if (this.ResolvingToolTipValue != null)
                    {
                        MultiSliderResolvingToolTipValueEventArgs e = new MultiSliderResolvingToolTipValueEventArgs() { Position = position, Value = value };
                        this.ResolvingToolTipValue(this, e);
                        value = e.Value;
                    }
                    this.ShowOrUpdateTooltip(thumb, pixelPosition, value);
                }
            }
            else
            {
                position = thumb.ActualPosition;
                pixelPosition = (thumb.ActualPosition * this.TrackViewport.Height) + this.TrackViewport.Top;
    
                if (this.AreThumbCalloutsEnabled)
                {
                    object value = position;
                    if (this.ResolvingToolTipValue != null)
                    {
                        MultiSliderResolvingToolTipValueEventArgs e = new MultiSliderResolvingToolTipValueEventArgs() { Position = position, Value = value };
                        this.ResolvingToolTipValue(this, e);
                        value = e.Value;
                    }
                    this.ShowOrUpdateTooltip(thumb, pixelPosition, value);
                }
            }
        }
    
        /// <summary>
        /// Sizes the callout to the measured text plus margins and places it beside the thumb,
        /// flipping left when there is not enough room before the viewport's right edge. Example:
        /// viewport right 300, thumb at x 280 and a callout 50 wide leave a 20 px gap, not more
        /// than 50, so the callout starts at 230 on the track top; with the thumb at 100 it starts
        /// at 100 with its bottom on the track bottom.
        /// </summary>
        private void ShowOrUpdateTooltip(MultiSliderThumb thumb, double pixelPosition, object data)
        {
            IMultiSliderTrackThumbCalloutVisual calloutVisual = this.View.GetCalloutForThumb(thumb);
            // Made visible before the text changes; DismissTooltips hides it again at mouse-up.
            calloutVisual.IsVisible = true;
    
            // A null callout value, such as one set by a ResolvingToolTipValue handler, gives
            // empty text rather than a failed ToString call.
            string text = "";
            if (data != null)
            {
                text = data.ToString();
            }
    
            this.View.UpdateTextBlock(calloutVisual.CalloutText, text, this.GetCalloutFontInfo());
            // Text is measured after the new string is applied so the size reflects the current
            // value; margins are then added, so 40x12 text with the 5 px default margin yields a
            // 50x22 callout.
            Size textSize = this.View.MeasureText(calloutVisual.CalloutText);
            Thickness margin = this.GetCalloutMargin();
            textSize = new Size(textSize.Width + margin.Left + margin.Right,
            textSize.Height + margin.Top + margin.Bottom);
    
            // In vertical mode the horizontal anchor is the track's centre line; otherwise it is
            // the thumb's x, computed the same way as in UpdateThumb.
            double right = this.Orientation == MultiSliderOrientation.Vertical ? this.TrackViewport.Left + (this.TrackViewport.Width / 2.0) : (thumb.ActualPosition * this.TrackViewport.Width) + this.TrackViewport.Left;
            double left = right;
    
            double translateX = 0.0;
            double translateY = 0.0;
            if (this.Viewport.Right - right <= textSize.Width)
            {
                translateX = right - textSize.Width;
            }
            else
            {
                translateX = right;
            }
    
            // Outside vertical mode, a callout flipped to the left is anchored to the top of the
            // track, and a callout on the right is anchored so its bottom meets the track bottom.
            if (translateX < left)
            {
                translateY = this.TrackViewport.Top;
            }
            else
            {
                translateY = this.TrackViewport.Bottom - textSize.Height;
            }
    
            // In vertical mode the callout is centred on the thumb's position along the track.
            if (this.Orientation == MultiSliderOrientation.Vertical)
            {
                translateY = pixelPosition - (textSize.Height / 2.0);
            }

            calloutVisual.Width = textSize.Width;
            calloutVisual.Height = textSize.Height;
            calloutVisual.TranslateX = translateX;
            calloutVisual.TranslateY = translateY;
            // The text is offset inside the box by the left and top margins, which with equal
            // margins leaves the same gap on every side.
            calloutVisual.TextTranslateX = translateX + margin.Left;
            calloutVisual.TextTranslateY = translateY + margin.Top;
        }
    
        private Thickness GetCalloutMargin()
        {
            return this._defaultCalloutMargin;
        }
    
        private Thickness _defaultCalloutMargin = new Thickness(5.0, 5.0, 5.0, 5.0);
    
        /// <summary>
        /// A caller-set ThumbCalloutTextStyle wins; otherwise the style fetched from the view in
        /// the constructor is used.
        /// </summary>
        private FontInfo GetCalloutFontInfo()
        {
            if (this.ThumbCalloutTextStyle != null)
            {
                return this.ThumbCalloutTextStyle;
            }
    
            return this.DefaultThumbCalloutTextStyle;
        }
    
        /// <summary>
        /// Converts horizontal movement since the last step into a fraction of the track width and
        /// pushes the dragged item by it. Example: on a 270 px track a 27 px move right pushes 0.1
        /// and a 27 px move left pushes -0.1. Vertical pointer movement is ignored in this layout.
        /// </summary>
        private void OnHorizontalDrag(Point point)
        {
            double delta = point.X - LastDragPosition.X;
            LastDragPosition = point;
    
            delta = delta / TrackViewport.Width;
    
            if (CurrentDragging == null)
            {
                return;
            }
    
            switch (CurrentDragging.HitArea)
            {
                case MultiSliderVisualArea.Thumb:
                    CurrentDragging.HitThumb.Push(delta);
                    UpdateThumbTooltip(CurrentDragging.HitThumb);
                    this.Flush();
                    break;
    
                case MultiSliderVisualArea.RangeThumb:
                    CurrentDragging.HitRange.Push(delta);
                    UpdateThumbTooltip(CurrentDragging.HitRange.LowerThumb);
                    UpdateThumbTooltip(CurrentDragging.HitRange.HigherThumb);
                    this.Flush();
                    break;
            }
        }
    
        /// <summary>
        /// Hover refresh only; entering does not start or change a drag.
        /// </summary>
        internal void OnMouseEnter(Point point)
        {
            this.CurrentHitArea = this.GetHitArea(point, false);
        }
    
        /// <summary>
        /// Runs the same hit test as a move, so a point outside all areas produces a None record; a
        /// drag in progress is left untouched.
        /// </summary>
        internal void OnMouseLeave(Point point)
        {
            this.CurrentHitArea = this.GetHitArea(point, false);
        }
    
        /// <summary>
        /// Tests in priority order: thumbs in collection order, then ranges, then the bar, so where
        /// items overlap the earliest thumb wins. It never returns null; a miss yields a new record
        /// whose HitArea is None.
        /// </summary>
        internal MultiSliderHitInfo GetHitArea(Point point, bool isFinger)
        {
            for (int i = 0; i < this.Thumbs.Count; i++)
            {
                MultiSliderThumb thumb = this.Thumbs[i];
                IMultiSliderTrackThumbVisual thumbVisual = this.View.GetThumbVisual(thumb);
    
                if (this.CheckThumbHit(point, thumb, thumbVisual, isFinger))
                {
                    return new MultiSliderHitInfo()
                    {
                        HitThumb = thumb,
                        HitArea = MultiSliderVisualArea.Thumb
                    };
                }
            }
    
            for (int i = 0; i < this.Ranges.Count; i++)
            {
                MultiSliderTrackThumbRange range = this.Ranges[i];
                IMultiSliderTrackRangeVisual visualRange = this.View.GetRangeVisual(range);
                if (this.CheckRangeHit(point, range, visualRange))
                {
                    return new MultiSliderHitInfo()
                    {
                        HitRange = range,
                        HitArea = MultiSliderVisualArea.RangeThumb
                    };
                }
            }
    
            if (this.CheckBarHit(point))
            {
                return new MultiSliderHitInfo()
                {
                    HitArea = MultiSliderVisualArea.Bar
                };
            }
    
            return new MultiSliderHitInfo()
            {
                HitArea = MultiSliderVisualArea.None
            };
        }
    
        /// <summary>
        /// A bar hit is a point in the band beyond the track's cross-axis edge and still inside the
        /// inset area, below the track in horizontal and two-dimensional layouts and to its right
        /// in vertical ones, limited to the track's length.
        /// </summary>
        private bool CheckBarHit(Point point)
        {
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                if (point.Y > TrackViewport.Bottom &&
                point.X >= TrackViewport.Left &&
                    point.X <= TrackViewport.Right &&
                    point.Y <= this.InsetViewport.Bottom)
                    {
                    return true;
                }
            }
            else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                if (point.Y > TrackViewport.Bottom &&
                    point.X >= TrackViewport.Left &&
                    point.X <= TrackViewport.Right &&
                    point.Y <= this.InsetViewport.Bottom)
                {
                    return true;
                }
            }
            else
            {
                if (point.X > TrackViewport.Right &&
                    point.Y >= TrackViewport.Top &&
                    point.Y <= TrackViewport.Bottom &&
                    point.X <= InsetViewport.Right)
                {
                    return true;
                }
            }
    
            return false;
        }
    
        /// <summary>
        /// A range is hit when the point lies within half the visual's length of the range position
        /// along the axis, anywhere across the full inset area. Example: position 0.5 on a track
        /// from 15 to 285 with a 30 px visual hits for x from 135 to 165.
        /// </summary>
        private bool CheckRangeHit(Point point, MultiSliderTrackThumbRange range, IMultiSliderTrackRangeVisual visualRange)
        {
            if (this.Orientation == MultiSliderOrientation.Horizontal ||
                this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                double center = (range.Position * TrackViewport.Width) + TrackViewport.Left;
                double min = center - visualRange.Width / 2.0;
                double max = center + visualRange.Width / 2.0;
                if (point.Y >= this.InsetViewport.Top &&
                    point.Y <= this.InsetViewport.Bottom &&
                    point.X >= min &&
                    point.X <= max)
                {
                    return true;
                }
            }
            else
            {
                double center = (range.Position * TrackViewport.Height) + TrackViewport.Top;
                double min = center - visualRange.Height / 2.0;
                double max = center + visualRange.Height / 2.0;
                if (point.X >= this.InsetViewport.Left &&
                    point.X <= this.InsetViewport.Right &&
                    point.Y >= min &&
                    point.Y <= max)
                {
                    return true;
                }
            }
    
            return false;
        }
    
        /// <summary>
        /// Builds the thumb's rectangle centred where UpdateThumb draws it and tests containment,
        /// edges included. For finger input each side shorter than the limit is widened to it: a
        /// 22x22 thumb grows by 9 on each side to 40x40.
        /// </summary>
        private bool CheckThumbHit(Point point, MultiSliderThumb thumb, IMultiSliderTrackThumbVisual thumbVisual, bool isFinger)
        {
            // Minimum finger target size, applied separately to width and height.
            int precisionLimit = 40;
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                double thumbX = (thumb.ActualPosition * this.TrackViewport.Width) + this.TrackViewport.Left;
                double thumpY = this.TrackViewport.Top + (this.TrackViewport.Height / 2.0);
                Rect thumbRect = new Rect(thumbX - (thumbVisual.Width / 2.0),
                thumpY - (thumbVisual.Height / 2.0),
                thumbVisual.Width,
                thumbVisual.Height);
    
                if (isFinger)
                {
                    if (thumbRect.Width < precisionLimit)
                    {
                        thumbRect.Inflate((precisionLimit - thumbRect.Width) / 2.0, 0);
                    }
                    if (thumbRect.Height < precisionLimit)
                    {
                        thumbRect.Inflate(0, (precisionLimit - thumbRect.Height) / 2.0);
                    }
                }
    
                if (thumbRect.Contains(point))
                {
                    return true;
                }
            }
            else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                double thumbX = (thumb.ActualPosition * TrackViewport.Width) + TrackViewport.Left;
                // The two-dimensional thumb's vertical centre follows the shared ActualYPosition,
                // so hit testing matches where UpdateThumb draws it.
                double thumpY = TrackViewport.Top + (ActualYPosition * TrackViewport.Height);
                Rect thumbRect =
                new Rect(thumbX - (thumbVisual.Width / 2.0),
                thumpY - (thumbVisual.Height / 2.0),
                thumbVisual.Width,
                thumbVisual.Height);
                if (isFinger)
                {
                    if (thumbRect.Width < precisionLimit)
                    {
                        thumbRect.Inflate((precisionLimit - thumbRect.Width) / 2.0, 0);
                    }
                    if (thumbRect.Height < precisionLimit)
                    {
                        thumbRect.Inflate(0, (precisionLimit - thumbRect.Height) / 2.0);
                    }
                }
                if (thumbRect.Contains(point))
                {
                    return true;
                }
            }
            else
            {
                double thumbY = (thumb.ActualPosition * this.TrackViewport.Height) + this.TrackViewport.Top;
                double thumbX = this.TrackViewport.Left + (this.TrackViewport.Width / 2.0);
                Rect thumbRect = new Rect(thumbX - (thumbVisual.Width / 2.0),
                thumbY - (thumbVisual.Height / 2.0),
                thumbVisual.Width,
                thumbVisual.Height);
                if (isFinger)
                {
                    if (thumbRect.Width < precisionLimit)
                    {
                        thumbRect.Inflate((precisionLimit - thumbRect.Width) / 2.0, 0);
                    }
                    if (thumbRect.Height < precisionLimit)
                    {
                        thumbRect.Inflate(0, (precisionLimit - thumbRect.Height) / 2.0);
                    }
                }
                if (thumbRect.Contains(point))
                {
                    return true;
                }
            }
    
            return false;
        }
    
        #endregion UserInteractivity
    
        #region Visuals
    
    
        /// <summary>
        /// Sizes and places a range visual along the track axis. Its length is range.Width as a
        /// fraction of the track with a 15 px floor, so 0.02 on a 270 px track would be 5.4 px and
        /// is drawn 15 px long. Its thickness is BarExtent, and it sits half a bar extent beyond
        /// the track's bottom edge, or right edge when vertical.
        /// </summary>
        private void UpdateRangeThumb(IMultiSliderTrackRangeVisual rangeVisual, MultiSliderTrackThumbRange range)
        {
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                // range thumb, leading edge at position
                rangeVisual.Orientation = this.Orientation;
                rangeVisual.Width = Math.Max(15.0, this.TrackViewport.Width * range.Width);
                rangeVisual.Height = this.BarExtent;
                rangeVisual.TranslateX = this.TrackViewport.Left + this.TrackViewport.Width * range.Position;
                rangeVisual.TranslateY = this.TrackViewport.Bottom + BarExtent / 2.0;
    
            }
            else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                rangeVisual.Orientation = this.Orientation;
    
                rangeVisual.Width = Math.Max(15.0, this.TrackViewport.Width * range.Width);
                rangeVisual.Height = this.BarExtent;
    
                rangeVisual.TranslateX = TrackViewport.Left + TrackViewport.Width * range.Position;
                rangeVisual.TranslateY = TrackViewport.Bottom + BarExtent / 2.0;
            }
            else
            {
                rangeVisual.Orientation = this.Orientation;
    
                rangeVisual.Height = Math.Max(15.0, this.TrackViewport.Height * range.Width);
                rangeVisual.Width = this.BarExtent;
    
                rangeVisual.TranslateY = TrackViewport.Top + this.TrackViewport.Height * range.Position;
                rangeVisual.TranslateX = TrackViewport.Right + BarExtent / 2.0;
            }
        }
    
        /// <summary>
        /// The bar spans the track's length with thickness BarExtent, and TranslateX and TranslateY
        /// give its centre point. Horizontal and vertical layouts centre it across the inset area,
        /// while the two-dimensional layout centres it at ActualYPosition, so the bar moves up and
        /// down with the shared Y value.
        /// </summary>
        private void UpdateBar(IMultiSliderTrackBarVisual barVisual)
        {
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                barVisual.Height = this.BarExtent;
                barVisual.Width = this.TrackViewport.Width;
    
                barVisual.TranslateX = this.TrackViewport.Left + this.TrackViewport.Width / 2.0;
                barVisual.TranslateY = (this.InsetViewport.Top + this.InsetViewport.Bottom) / 2.0;
            }
            else if (Orientation == MultiSliderOrientation.TwoDimensional)
            {
                barVisual.Height = this.BarExtent;
                barVisual.Width = TrackViewport.Width;
    
                barVisual.TranslateX = TrackViewport.Left + TrackViewport.Width / 2.0;
                barVisual.TranslateY = TrackViewport.Top + this.ActualYPosition * this.TrackViewport.Height;
            }
            else
            {
                barVisual.Width = this.BarExtent;
                barVisual.Height = this.TrackViewport.Height;
    
                barVisual.TranslateY = this.TrackViewport.Top + this.TrackViewport.Height / 2.0;
                barVisual.TranslateX = (this.InsetViewport.Left + this.InsetViewport.Right) / 2.0;
            }
        }
    
        /// <summary>
        /// Thumb visuals are placed by their centre: along the axis at track start plus track
        /// length times ActualPosition, and across it at the track middle, or at ActualYPosition in
        /// the two-dimensional layout. Example: track left 15, width 270 and ActualPosition 0.25
        /// give x 82.5.
        /// </summary>
        private void UpdateThumb(IMultiSliderTrackThumbVisual thumbVisual, MultiSliderThumb thumb)
        {
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                thumbVisual.Orientation = this.Orientation;
                thumbVisual.TranslateX = this.TrackViewport.Left + this.TrackViewport.Width * thumb.ActualPosition;
                thumbVisual.TranslateY = this.TrackViewport.Top + this.TrackViewport.Height / 2.0;
            }
            else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                thumbVisual.Orientation = this.Orientation;
                thumbVisual.TranslateX = TrackViewport.Left + TrackViewport.Width * thumb.ActualPosition;
                thumbVisual.TranslateY = TrackViewport.Top + TrackViewport.Height * ActualYPosition;
            }
            else
            {
                thumbVisual.Orientation = this.Orientation;
                thumbVisual.TranslateY = this.TrackViewport.Top + this.TrackViewport.Height * thumb.ActualPosition;
                thumbVisual.TranslateX = this.TrackViewport.Left + this.TrackViewport.Width / 2.0;
            }
        }
        #endregion
    
        #region StartInset
    
        const string StartInsetPropertyName = "StartInset";
        private double _startInset = 0;
        /// <summary>
        /// Space removed from the viewport at the start of the slider axis, the left or the top
        /// when vertical, before the track insets apply; once a viewport exists, a change to this
        /// or any other inset recomputes the rectangles through OnInsetsChanged.
        /// </summary>
        [WidgetDefaultNumber(0d)]
        public double StartInset
        {
            get
            {
                return this._startInset;
            }
            set
            {
                double oldValue = this._startInset;
                
    
                this._startInset = value;
                if(oldValue != this._startInset)
	            {
		            this.OnPropertyChanged(StartInsetPropertyName, oldValue, this._startInset);
	            }
            }
        }
        #endregion // StartInset
    
        #region EndInset
    
        const string EndInsetPropertyName = "EndInset";
        private double _endInset = 0;
        /// <summary>
        /// Mirror of StartInset at the far end; if StartInset plus EndInset exceeds the viewport,
        /// the clamp in OnViewportChanged leaves a zero-length inset area.
        /// </summary>
        [WidgetDefaultNumber(0d)]
        public double EndInset
        {
            get
            {
                return this._endInset;
            }
            set
            {
                double oldValue = this._endInset;
                
    
                this._endInset = value;
                if(oldValue != this._endInset)
	            {
		            this.OnPropertyChanged(EndInsetPropertyName, oldValue, this._endInset);
	            }
            }
        }
        #endregion // EndInset
    
        #region TrackStartInset
    
        const string TrackStartInsetPropertyName = "TrackStartInset";
        private double _trackStartInset = 15.0;
        /// <summary>
        /// Distance from the inset area's start to position 0 of the track; with the default 15 at
        /// both ends a 300 px inset area leaves a 270 px track.
        /// </summary>
        [WidgetDefaultNumber(15d)]
        public double TrackStartInset
        {
            get
            {
                return this._trackStartInset;
            }
            set
            {
                double oldValue = this._trackStartInset;
                
    
                this._trackStartInset = value;
                if(oldValue != this._trackStartInset)
	            {
		            this.OnPropertyChanged(TrackStartInsetPropertyName, oldValue, this._trackStartInset);
	            }
            }
        }
        #endregion // TrackStartInset
    
        #region TrackEndInset
    
        const string TrackEndInsetPropertyName = "TrackEndInset";
        private double _trackEndInset = 15.0;
        /// <summary>
        /// Distance from position 1 of the track to the end of the inset area.
        /// </summary>
        [WidgetDefaultNumber(15d)]
        public double TrackEndInset
        {
            get
            {
                return this._trackEndInset;
            }
            set
            {
                double oldValue = this._trackEndInset;
                
    
                this._trackEndInset = value;
                if(oldValue != this._trackEndInset)
	            {
		            this.OnPropertyChanged(TrackEndInsetPropertyName, oldValue, this._trackEndInset);
	            }
            }
        }
        #endregion // TrackEndInset
    
        #region YTrackStartInset
    
        const string YTrackStartInsetPropertyName = "YTrackStartInset";
        private double _yTrackStartInset = 15.0;
        /// <summary>
        /// Read only by the two-dimensional layout, where it moves the top of the track and with it
        /// the point where ActualYPosition 0 is drawn.
        /// </summary>
        [WidgetDefaultNumber(15d)]
        public double YTrackStartInset
        {
            get
            {
                return this._yTrackStartInset;
            }
            set
            {
                double oldValue = this._yTrackStartInset;
                
    
                this._yTrackStartInset = value;
                if(oldValue != this._yTrackStartInset)
	            {
		            this.OnPropertyChanged(YTrackStartInsetPropertyName, oldValue, this._yTrackStartInset);
	            }
            }
        }
        #endregion // YTrackStartInset
    
        #region YTrackEndInset
    
        const string YTrackEndInsetPropertyName = "YTrackEndInset";
        private double _yTrackEndInset = 15.0;
        /// <summary>
        /// Two-dimensional only; trimmed from the bottom of the track, and the band it leaves below
        /// the track is where CheckBarHit reports bar hits in that layout.
        /// </summary>
        [WidgetDefaultNumber(15d)]
        public double YTrackEndInset
        {
            get
            {
                return this._yTrackEndInset;
            }
            set
            {
                double oldValue = this._yTrackEndInset;
                
    
                this._yTrackEndInset = value;
                if(oldValue != this._yTrackEndInset)
	            {
		            this.OnPropertyChanged(YTrackEndInsetPropertyName, oldValue, this._yTrackEndInset);
	            }
            }
        }
        #endregion // YTrackEndInset
    
        #region BarExtent
    
        const string BarExtentPropertyName = "BarExtent";
        private double _barExtent = 10.0;
        /// <summary>
        /// Thickness of the bar and of range visuals across the track axis; range visuals are also
        /// offset from the track edge by half this amount.
        /// </summary>
        [WidgetDefaultNumber(10d)]
        public double BarExtent
        {
            get
            {
                return this._barExtent;
            }
            set
            {
                double oldValue = this._barExtent;
                
    
                this._barExtent = value;
                if(oldValue != this._barExtent)
	            {
		            this.OnPropertyChanged(BarExtentPropertyName, oldValue, this._barExtent);
	            }
            }
        }
        #endregion // BarExtent
    
        #region Orientation
    
        const string OrientationPropertyName = "Orientation";
        private MultiSliderOrientation _orientation;
        /// <summary>
        /// Selects one of three layouts; any value other than Horizontal or TwoDimensional takes
        /// the vertical branches. A change resizes thumb visuals and, once a viewport exists,
        /// recomputes the rectangles before marking the track dirty.
        /// </summary>
        [WidgetDefaultString("horizontal")]
        public MultiSliderOrientation Orientation
        {
            get
            {
                return this._orientation;
            }
            set
            {
                MultiSliderOrientation oldValue = this._orientation;
                
    
                this._orientation = value;
                if(oldValue != this._orientation)
	            {
		            this.OnPropertyChanged(OrientationPropertyName, oldValue, this._orientation);
	            }
            }
        }
        #endregion // Orientation
    
        #region ThumbBrush
    
        const string ThumbBrushPropertyName = "ThumbBrush";
        private System.Windows.Media.Brush _thumbBrush = null;
        /// <summary>
        /// Null means the thumb visual's own default fill; fill, outline, ridges and stroke
        /// thickness for thumbs are applied together by UpdateThumbVisuals, which restyles without
        /// repositioning.
        /// </summary>
        public System.Windows.Media.Brush ThumbBrush
        {
            get
            {
                return this._thumbBrush;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._thumbBrush;
                
    
                this._thumbBrush = value;
                if(oldValue != this._thumbBrush)
	            {
		            this.OnPropertyChanged(ThumbBrushPropertyName, oldValue, this._thumbBrush);
	            }
            }
        }
        #endregion // ThumbBrush
    
        #region ThumbStrokeThickness
    
        const string ThumbStrokeThicknessPropertyName = "ThumbStrokeThickness";
        private double _thumbStrokeThickness = 1d;
        /// <summary>
        /// NaN selects the visual's default thickness in UpdateThumbVisuals; any other number, 0
        /// included, is applied as given.
        /// </summary>
        [WidgetDefaultNumber(1d)]
        public double ThumbStrokeThickness
        {
            get
            {
                return this._thumbStrokeThickness;
            }
            set
            {
                double oldValue = this._thumbStrokeThickness;
                
    
                this._thumbStrokeThickness = value;
                if(oldValue != this._thumbStrokeThickness)
	            {
		            this.OnPropertyChanged(ThumbStrokeThicknessPropertyName, oldValue, this._thumbStrokeThickness);
	            }
            }
        }
        #endregion // ThumbStrokeThickness
    
        #region ThumbOutline
    
        const string ThumbOutlinePropertyName = "ThumbOutline";
        private System.Windows.Media.Brush _thumbOutline = null;
        public System.Windows.Media.Brush ThumbOutline
        {
            get
            {
                return this._thumbOutline;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._thumbOutline;
                
    
                this._thumbOutline = value;
                if(oldValue != this._thumbOutline)
	            {
		            this.OnPropertyChanged(ThumbOutlinePropertyName, oldValue, this._thumbOutline);
	            }
            }
        }
        #endregion // ThumbOutline
    
        #region ThumbWidth
    
        const string ThumbWidthPropertyName = "ThumbWidth";
        private double _thumbWidth = 22d;
        /// <summary>
        /// Copied onto each existing thumb visual when this or ThumbHeight changes and on
        /// orientation changes; the hit test reads the visual's size, so a larger thumb also has a
        /// larger hit area.
        /// </summary>
        [WidgetDefaultNumber(22d)]
        public double ThumbWidth
        {
            get
            {
                return this._thumbWidth;
            }
            set
            {
                double oldValue = this._thumbWidth;
                
    
                this._thumbWidth = value;
                if(oldValue != this._thumbWidth)
	            {
		            this.OnPropertyChanged(ThumbWidthPropertyName, oldValue, this._thumbWidth);
	            }
            }
        }
        #endregion // ThumbWidth
    
        #region ThumbHeight
    
        const string ThumbHeightPropertyName = "ThumbHeight";
        private double _thumbHeight = 22d;
        [WidgetDefaultNumber(22d)]
        public double ThumbHeight
        {
            get
            {
                return this._thumbHeight;
            }
            set
            {
                double oldValue = this._thumbHeight;
                
    
                this._thumbHeight = value;
                if(oldValue != this._thumbHeight)
	            {
		            this.OnPropertyChanged(ThumbHeightPropertyName, oldValue, this._thumbHeight);
	            }
            }
        }
        #endregion // ThumbHeight
    
        #region BarBrush
    
        const string BarBrushPropertyName = "BarBrush";
        private System.Windows.Media.Brush _barBrush = null;
        /// <summary>
        /// Null falls back to the bar visual's default fill in UpdateBarVisuals.
        /// </summary>
        public System.Windows.Media.Brush BarBrush
        {
            get
            {
                return this._barBrush;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._barBrush;
                
    
                this._barBrush = value;
                if(oldValue != this._barBrush)
	            {
		            this.OnPropertyChanged(BarBrushPropertyName, oldValue, this._barBrush);
	            }
            }
        }
        #endregion // BarBrush
    
        #region BarOutline
    
        const string BarOutlinePropertyName = "BarOutline";
        private System.Windows.Media.Brush _barOutline = null;
        public System.Windows.Media.Brush BarOutline
        {
            get
            {
                return this._barOutline;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._barOutline;
                
    
                this._barOutline = value;
                if(oldValue != this._barOutline)
	            {
		            this.OnPropertyChanged(BarOutlinePropertyName, oldValue, this._barOutline);
	            }
            }
        }
        #endregion // BarOutline
    
        #region BarStrokeThickness
    
        const string BarStrokeThicknessPropertyName = "BarStrokeThickness";
        private double _barStrokeThickness = 0.0d;
        /// <summary>
        /// Defaults to 0 rather than NaN, so the bar starts with a zero stroke thickness instead of
        /// the visual's default; assigning NaN selects that default.
        /// </summary>
        [WidgetDefaultNumber(0d)]
        public double BarStrokeThickness
        {
            get
            {
                return this._barStrokeThickness;
            }
            set
            {
                double oldValue = this._barStrokeThickness;
                
    
                this._barStrokeThickness = value;
                if(oldValue != this._barStrokeThickness)
	            {
		            this.OnPropertyChanged(BarStrokeThicknessPropertyName, oldValue, this._barStrokeThickness);
	            }
            }
        }
        #endregion // BarStrokeThickness
    
        #region RangeThumbBrush
    
        const string RangeThumbBrushPropertyName = "RangeThumbBrush";
        /// <summary>
        /// Range thumb styling follows the same null-means-default rule as thumb styling but is
        /// applied by UpdateRangeThumbVisuals to the entries in Ranges.
        /// </summary>
        private System.Windows.Media.Brush _rangeThumbBrush = null;
        public System.Windows.Media.Brush RangeThumbBrush
        {
            get
            {
                return this._rangeThumbBrush;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._rangeThumbBrush;
                
    
                this._rangeThumbBrush = value;
                if(oldValue != this._rangeThumbBrush)
	            {
		            this.OnPropertyChanged(RangeThumbBrushPropertyName, oldValue, this._rangeThumbBrush);
	            }
            }
        }
        #endregion // RangeThumbBrush
    
        #region RangeThumbOutline
    
        const string RangeThumbOutlinePropertyName = "RangeThumbOutline";
        private System.Windows.Media.Brush _rangeThumbOutline = null;
        public System.Windows.Media.Brush RangeThumbOutline
        {
            get
            {
                return this._rangeThumbOutline;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._rangeThumbOutline;
                
    
                this._rangeThumbOutline = value;
                if(oldValue != this._rangeThumbOutline)
	            {
		            this.OnPropertyChanged(RangeThumbOutlinePropertyName, oldValue, this._rangeThumbOutline);
	            }
            }
        }
        #endregion // RangeThumbOutline
    
        #region RangeThumbStrokeThickness
    
        const string RangeThumbStrokeThicknessPropertyName = "RangeThumbStrokeThickness";
        private double _rangeThumbStrokeThickness = 1d;
        [WidgetDefaultNumber(1d)]
        public double RangeThumbStrokeThickness
        {
            get
            {
                return this._rangeThumbStrokeThickness;
            }
            set
            {
                double oldValue = this._rangeThumbStrokeThickness;
                
    
                this._rangeThumbStrokeThickness = value;
                if(oldValue != this._rangeThumbStrokeThickness)
	            {
		            this.OnPropertyChanged(RangeThumbStrokeThicknessPropertyName, oldValue, this._rangeThumbStrokeThickness);
	            }
            }
        }
        #endregion // RangeThumbStrokeThickness
    
        #region RangeThumbRidgesBrush
    
        const string RangeThumbRidgesBrushPropertyName = "RangeThumbRidgesBrush";
        private System.Windows.Media.Brush _rangeThumbRidgesBrush = null;
        public System.Windows.Media.Brush RangeThumbRidgesBrush
        {
            get
            {
                return this._rangeThumbRidgesBrush;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._rangeThumbRidgesBrush;
                
    
                this._rangeThumbRidgesBrush = value;
                if(oldValue != this._rangeThumbRidgesBrush)
	            {
		            this.OnPropertyChanged(RangeThumbRidgesBrushPropertyName, oldValue, this._rangeThumbRidgesBrush);
	            }
            }
        }
        #endregion // RangeThumbRidgesBrush
    
        #region ThumbRidgesBrush
    
        const string ThumbRidgesBrushPropertyName = "ThumbRidgesBrush";
        private System.Windows.Media.Brush _thumbRidgesBrush = null;
        public System.Windows.Media.Brush ThumbRidgesBrush
        {
            get
            {
                return this._thumbRidgesBrush;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._thumbRidgesBrush;
                
    
                this._thumbRidgesBrush = value;
                if(oldValue != this._thumbRidgesBrush)
	            {
		            this.OnPropertyChanged(ThumbRidgesBrushPropertyName, oldValue, this._thumbRidgesBrush);
	            }
            }
        }
        #endregion // ThumbRidgesBrush
    
        #region CalloutBrush
    
        const string CalloutBrushPropertyName = "CalloutBrush";
        private System.Windows.Media.Brush _calloutBrush = null;
        /// <summary>
        /// Callout styling is applied to each thumb's callout by UpdateCalloutVisuals, whether
        /// shown or hidden; null brushes fall back to the callout visual's defaults.
        /// </summary>
        public System.Windows.Media.Brush CalloutBrush
        {
            get
            {
                return this._calloutBrush;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._calloutBrush;
                
    
                this._calloutBrush = value;
                if(oldValue != this._calloutBrush)
	            {
		            this.OnPropertyChanged(CalloutBrushPropertyName, oldValue, this._calloutBrush);
	            }
            }
        }
        #endregion // CalloutBrush
    
        #region CalloutTextColor
    
        const string CalloutTextColorPropertyName = "CalloutTextColor";
        private System.Windows.Media.Brush _calloutTextColor = null;
        /// <summary>
        /// Assigned to the callout text's Foreground; null restores the visual's default text
        /// brush.
        /// </summary>
        public System.Windows.Media.Brush CalloutTextColor
        {
            get
            {
                return this._calloutTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._calloutTextColor;
                
    
                this._calloutTextColor = value;
                if(oldValue != this._calloutTextColor)
	            {
		            this.OnPropertyChanged(CalloutTextColorPropertyName, oldValue, this._calloutTextColor);
	            }
            }
        }
        #endregion // CalloutTextColor
    
        #region CalloutOutline
    
        const string CalloutOutlinePropertyName = "CalloutOutline";
        private System.Windows.Media.Brush _calloutOutline = null;
        public System.Windows.Media.Brush CalloutOutline
        {
            get
            {
                return this._calloutOutline;
            }
            set
            {
                System.Windows.Media.Brush oldValue = this._calloutOutline;
                
    
                this._calloutOutline = value;
                if(oldValue != this._calloutOutline)
	            {
		            this.OnPropertyChanged(CalloutOutlinePropertyName, oldValue, this._calloutOutline);
	            }
            }
        }
        #endregion // CalloutOutline
    
        #region CalloutStrokeThickness
    
        const string CalloutStrokeThicknessPropertyName = "CalloutStrokeThickness";
        private double _calloutStrokeThickness = 1d;
        /// <summary>
        /// NaN selects the callout visual's default thickness; the default of 1 is applied as
        /// given.
        /// </summary>
        [WidgetDefaultNumber(1d)]
        public double CalloutStrokeThickness
        {
            get
            {
                return this._calloutStrokeThickness;
            }
            set
            {
                double oldValue = this._calloutStrokeThickness;
                
    
                this._calloutStrokeThickness = value;
                if(oldValue != this._calloutStrokeThickness)
	            {
		            this.OnPropertyChanged(CalloutStrokeThicknessPropertyName, oldValue, this._calloutStrokeThickness);
	            }
            }
        }
        #endregion // CalloutStrokeThickness
    
        #region Custom Visuals
    
        /// <summary>
        /// Fixed at false, as are the range thumb, bar and shade flags below.
        /// </summary>
        public bool IsCustomThumbProvided
        {
            get
            {
                return false;
            }
        }
    
        public bool IsCustomRangeThumbProvided
        {
            get
            {
                return false;
            }
        }
    
        public bool IsCustomBarProvided
        {
            get
            {
                return false;
            }
        }
    
        public bool IsCustomShadeProvided
        {
            get
            {
                return false;
            }
        }
        #endregion // Custom Visuals
    
        #region Callouts
    
        /// <summary>
        /// Plain auto-property defaulting to false with no change notification; while false
        /// UpdateThumbTooltip shows nothing, and switching it off does not hide callouts already
        /// visible until DismissTooltips runs at mouse-up.
        /// </summary>
        public bool AreThumbCalloutsEnabled { get; set; }
    
        private FontInfo DefaultThumbCalloutTextStyle { get; set; }
    
        /// <summary>
        /// Null selects the default style captured in the constructor; changes raise no
        /// notification, so a new style appears on the next callout update.
        /// </summary>
        [WpfSuppressWidgetMember]
        [WidgetFontProperty("ThumbCallout", "thumb callout", "Verdana", 10d, false, false)]
        public FontInfo ThumbCalloutTextStyle { get; set; }
        #endregion // Callouts
    
        #region Property Change Handling
    
        /// <summary>
        /// Runs the internal reactions in PropertyUpdated before raising PropertyChanged. Because a
        /// reaction can set other properties, nested events fire first: setting YPosition raises
        /// PropertyChanged for ActualYPosition and YValue before the event for YPosition itself.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            this.PropertyUpdated(propertyName, oldValue, newValue);
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }
    
        /// <summary>
        /// Dispatches on the property name: layout properties recompute geometry and call
        /// TrackDirty, while style properties restyle visuals and only ask the view to redraw.
        /// Names without a case, such as Step or WindowRect, get no reaction here.
        /// </summary>
        private void PropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // Snaps the new YPosition into ActualYPosition, marks the track dirty and, unless
                // YValue started this chain, derives YValue from the snapped position. Example:
                // YMin 0, YMax 100, YStep 10 and a new position 0.37 give ActualYPosition 0.4 and
                // YValue 40.
                case YPositionPropertyName:
                    this._duringYPositionUpdate = true;
                    this.ActualYPosition = this.UpdateActualYPosition((double)oldValue, (double)newValue);
                    this.TrackDirty();
                    if (!this._duringYValueUpdate)
                    {
                        this.YValue = this.UpdateYThumbValue(this.ActualYPosition);
                    }
                    this._duringYPositionUpdate = false;
                    break;
    
                // Unless YPosition started this chain, converts the value back to a position,
                // which re-enters the YPosition case; that inner pass sees _duringYValueUpdate and
                // does not write YValue again. YValue itself is not snapped: setting 37 with YStep
                // 10 keeps YValue at 37 while ActualYPosition becomes 0.4. YValueChanging is
                // raised in both paths.
                case YValuePropertyName:
                    this._duringYValueUpdate = true;
                    if (!this._duringYPositionUpdate)
                    {
                        this.YPosition = this.UpdateYThumbPosition(this.YValue);
                        this.ActualYPosition = this.UpdateActualYPosition(this.YPosition, this.YPosition);
                        this.TrackDirty();
                    }
                    this.OnYValueUpdated(this, (double)oldValue, (double)newValue);
                    this._duringYValueUpdate = false;
                    break;
    
                // Thumb sizes and rectangles are redone for the new orientation before the dirty
                // mark.
                case OrientationPropertyName:
                    this.OnOrientationChanged();
                    this.TrackDirty();
                    break;
    
                // Each inset change re-runs OnViewportChanged with the stored viewport, which
                // calls TrackDirty itself; the extra call here still marks the track dirty when no
                // viewport exists yet.
                case TrackStartInsetPropertyName:
                case TrackEndInsetPropertyName:
                case YTrackStartInsetPropertyName:
                case YTrackEndInsetPropertyName:
                case StartInsetPropertyName:
                case EndInsetPropertyName:
                    this.OnInsetsChanged();
                    this.TrackDirty();
                    break;
    
                case MinPropertyName:
                case MaxPropertyName:
                    this.OnScaleChanged();
                    this.TrackDirty();
                    break;
    
                // Style-only changes call View.MakeDirty rather than TrackDirty, so the view
                // redraws without UpdateVisuals recomputing positions.
                case ThumbBrushPropertyName:
                case ThumbOutlinePropertyName:
                case ThumbRidgesBrushPropertyName:
                case ThumbStrokeThicknessPropertyName:
                    this.UpdateThumbVisuals();
                    this.View.MakeDirty();
                    break;
    
                // The new size is pushed straight into each existing thumb visual, then TrackDirty
                // schedules a layout pass.
                case ThumbWidthPropertyName:
                case ThumbHeightPropertyName:
                    for (int i = 0; i < this.Thumbs.Count; i++)
                    {
                        MultiSliderThumb thumb = this.Thumbs[i];
                        IMultiSliderTrackThumbVisual thumbVisual = this.View.GetThumbVisual(thumb);
                        thumbVisual.Width = this.ThumbWidth;
                        thumbVisual.Height = this.ThumbHeight;
                    }
                    this.TrackDirty();
                    break;
    
                case RangeThumbBrushPropertyName:
                case RangeThumbOutlinePropertyName:
                case RangeThumbRidgesBrushPropertyName:
                case RangeThumbStrokeThicknessPropertyName:
                    this.UpdateRangeThumbVisuals();
                    this.View.MakeDirty();
                    break;
    
                case BarBrushPropertyName:
                case BarOutlinePropertyName:
                case BarStrokeThicknessPropertyName:
                    this.UpdateBarVisuals();
                    this.View.MakeDirty();
                    break;
    
                case CalloutBrushPropertyName:
                case CalloutOutlinePropertyName:
                case CalloutTextColorPropertyName:
                case CalloutStrokeThicknessPropertyName:
                    this.UpdateCalloutVisuals();
                    this.View.MakeDirty();
                    break;
            }
        }
        #endregion // Property Change Handling
    
        #region Private Methods
    
        #region UpdateBarVisuals
    
        /// <summary>
        /// Applies each bar style property, or when it is null, or NaN for the thickness, the
        /// default the bar visual supplies, so clearing a property restores the default instead of
        /// keeping the previous value.
        /// </summary>
        private void UpdateBarVisuals()
        {
            IMultiSliderTrackBarVisual barVisual = View.BarVisual;
    
            if (this.BarBrush == null)
            {
                barVisual.BarBox.Fill = barVisual.GetBarBoxDefaultBrush();
            }
            else
            {
                barVisual.BarBox.Fill = this.BarBrush;
            }
    
            if (this.BarOutline == null)
            {
                barVisual.BarBox.Stroke = barVisual.GetBarBoxDefaultOutline();
            }
            else
            {
                barVisual.BarBox.Stroke = this.BarOutline;
            }
    
            if (double.IsNaN(this.BarStrokeThickness))
            {
                barVisual.BarBox.StrokeThickness = barVisual.GetBarBoxDefaultStrokeThickness();
            }
            else
            {
                barVisual.BarBox.StrokeThickness = this.BarStrokeThickness;
            }
        }
        #endregion UpdateBarVisuals
    
        #region UpdateCalloutVisuals
    
        /// <summary>
        /// Same fallback rule as the bar, applied to the box and text of each thumb's callout.
        /// </summary>
        private void UpdateCalloutVisuals()
        {
            // update callouts on thumbs
            for (int i = 0; i < Thumbs.Count; i++)
            {
                IMultiSliderTrackThumbCalloutVisual calloutVisual = View.GetCalloutForThumb(Thumbs[i]);
    
                if (this.CalloutBrush == null)
                {
                    calloutVisual.CalloutBox.Fill = calloutVisual.GetCalloutBoxDefaultBrush();
                }
                else
                {
                    calloutVisual.CalloutBox.Fill = this.CalloutBrush;
                }
    
                if (this.CalloutOutline == null)
                {
                    calloutVisual.CalloutBox.Stroke = calloutVisual.GetCalloutBoxDefaultStroke();
                }
                else
                {
                    calloutVisual.CalloutBox.Stroke = this.CalloutOutline;
                }
    
                if (this.CalloutTextColor == null)
                {
                    calloutVisual.CalloutText.Foreground = calloutVisual.GetCalloutTextDefaultBrush();
                }
                else
                {
                    calloutVisual.CalloutText.Foreground = this.CalloutTextColor;
                }
    
                if (double.IsNaN(this.CalloutStrokeThickness))
                {
                    calloutVisual.CalloutBox.StrokeThickness = calloutVisual.GetCalloutBoxDefaultStrokeThickness();
                }
                else
                {
                    calloutVisual.CalloutBox.StrokeThickness = this.CalloutStrokeThickness;
                }
            }
        }
        #endregion UpdateCalloutVisuals
    
        #region UpdateThumbVisuals
    
        /// <summary>
        /// Same fallback rule, applied to the box and ridges of each thumb visual; only this
        /// slider's properties are consulted, never per-thumb values.
        /// </summary>
        private void UpdateThumbVisuals()
        {
            // update thumbs
            for (int i = 0; i < Thumbs.Count; i++)
            {
                IMultiSliderTrackThumbVisual thumbVisual = View.GetThumbVisual(Thumbs[i]);
    
                if (this.ThumbBrush == null)
                {
                    thumbVisual.ThumbBox.Fill = thumbVisual.GetThumbBoxDefaultBrush();
                }
                else
                {
                    thumbVisual.ThumbBox.Fill = this.ThumbBrush;
                }
    
                if (this.ThumbOutline == null)
                {
                    thumbVisual.ThumbBox.Stroke = thumbVisual.GetThumbBoxDefaultStroke();
                }
                else
                {
                    thumbVisual.ThumbBox.Stroke = this.ThumbOutline;
                }
    
                if (this.ThumbRidgesBrush == null)
                {
                    thumbVisual.ThumbRidges.Stroke = thumbVisual.GetThumbRidgesDefaultStroke();
                }
                else
                {
                    thumbVisual.ThumbRidges.Stroke = this.ThumbRidgesBrush;
                }
    
                if (double.IsNaN(this.ThumbStrokeThickness))
                {
                    thumbVisual.ThumbBox.StrokeThickness = thumbVisual.GetThumbBoxDefaultStrokeThickness();
                }
                else
                {
                    thumbVisual.ThumbBox.StrokeThickness = this.ThumbStrokeThickness;
                }
            }
        }
        #endregion UpdateThumbVisuals
    
        #region UpdateRangeThumbVisuals
    
        /// <summary>
        /// Range visuals follow the thumb rule using the RangeThumb properties.
        /// </summary>
        private void UpdateRangeThumbVisuals()
        {
            // update ranges
            for (int i = 0; i < this.Ranges.Count; i++)
            {
                IMultiSliderTrackRangeVisual rangeVisual = View.GetRangeVisual(this.Ranges[i]);
    
                if (this.RangeThumbBrush == null)
                {
                    rangeVisual.ThumbBox.Fill = rangeVisual.GetThumbBoxDefaultBrush();
                }
                else
                {
                    rangeVisual.ThumbBox.Fill = this.RangeThumbBrush;
                }
    
                if (this.RangeThumbOutline == null)
                {
                    rangeVisual.ThumbBox.Stroke = rangeVisual.GetThumbBoxDefaultStroke();
                }
                else
                {
                    rangeVisual.ThumbBox.Stroke = this.RangeThumbOutline;
                }
    
                if (this.RangeThumbRidgesBrush == null)
                {
                    rangeVisual.ThumbRidges.Stroke = rangeVisual.GetThumbRidgesDefaultStroke();
                }
                else
                {
                    rangeVisual.ThumbRidges.Stroke = this.RangeThumbRidgesBrush;
                }
    
                if (double.IsNaN(this.RangeThumbStrokeThickness))
                {
                    rangeVisual.ThumbBox.StrokeThickness = rangeVisual.GetThumbBoxDefaultStrokeThickness();
                }
                else
                {
                    rangeVisual.ThumbBox.StrokeThickness = this.RangeThumbStrokeThickness;
                }
            }
        }
        #endregion UpdateRangeThumbVisuals
    
        #region OnScaleChanged
    
        private void OnScaleChanged()
        {
        }
        #endregion // OnScaleChanged
    
        #region OnInsetsChanged
    
        /// <summary>
        /// With no viewport yet there is nothing to lay out; otherwise the stored viewport is fed
        /// back through OnViewportChanged so the new insets reshape InsetViewport and
        /// TrackViewport.
        /// </summary>
        private void OnInsetsChanged()
        {
            if (this.Viewport.IsEmpty)
            {
                return;
            }
    
    
            this.OnViewportChanged(this.Viewport.Left, this.Viewport.Top, this.Viewport.Width, this.Viewport.Height);
        }
        #endregion // OnInsetsChanged
        #region OnOrientationChanged
    
        /// <summary>
        /// Resets each thumb visual to ThumbWidth by ThumbHeight, then, if a viewport has been
        /// reported, rebuilds the rectangles, because the inset arithmetic differs by orientation:
        /// vertical insets shrink the height, the others the width.
        /// </summary>
        private void OnOrientationChanged()
        {
            if (this.Orientation == MultiSliderOrientation.Horizontal)
            {
                for (int i = 0; i < Thumbs.Count; i++)
                {
                    IMultiSliderTrackThumbVisual thumbVisual = this.View.GetThumbVisual(Thumbs[i]);
                    thumbVisual.Width = this.ThumbWidth;
                    thumbVisual.Height = this.ThumbHeight;
                }
            }
            else if (this.Orientation == MultiSliderOrientation.TwoDimensional)
            {
                for (int i = 0; i < Thumbs.Count; i++)
                {
                    IMultiSliderTrackThumbVisual thumbVisual = this.View.GetThumbVisual(Thumbs[i]);
                    thumbVisual.Width = this.ThumbWidth;
                    thumbVisual.Height = this.ThumbHeight;
                }
            }
            else
            {
                for (int i = 0; i < Thumbs.Count; i++)
                {
                    IMultiSliderTrackThumbVisual thumbVisual = this.View.GetThumbVisual(Thumbs[i]);
                    thumbVisual.Width = this.ThumbWidth;
                    thumbVisual.Height = this.ThumbHeight;
                }
            }
    
            if (this.Viewport.IsEmpty)
            {
                return;
            }
    
            this.OnViewportChanged(this.Viewport.Left, this.Viewport.Top, this.Viewport.Width, this.Viewport.Height);
        }
    
        #endregion // OnOrientationChanged
    
    
        #endregion
    
    
    
        #region Thumbs Management
    
        /// <summary>
        /// Old items are detached before new ones are attached, so a replace that reuses the same
        /// thumb ends with it owned and subscribed once. TrackDirty runs afterwards so the next
        /// layout pass includes the change.
        /// </summary>
        private void Thumbs_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null)
            {
                foreach (MultiSliderThumb item in e.OldItems)
                {
                    if (item != null)
                    {
                        // Unsubscribing stops a removed thumb's later property updates from
                        // marking this slider dirty.
                        item.PropertyUpdated -= this.Item_PropertyUpdated;
                    }
                    
                    this.OnThumbRemoved(item);
                }
            }
    
            if (e.NewItems != null)
            {
                foreach (MultiSliderThumb item in e.NewItems)
                {
                    if (item != null)
	                {
		                item.PropertyUpdated += new Infragistics.Controls.Charts.PropertyUpdatedEventHandler(this.Item_PropertyUpdated);
	                }
                    
                    this.OnThumbAdded(item);
                }
            }
    
            this.TrackDirty();
        }
    
        /// <summary>
        /// Sets the thumb's Owner to this slider and stores on it the visual the view creates at
        /// the thumb's collection index; if the same thumb is present twice, IndexOf gives the
        /// first index.
        /// </summary>
        private void OnThumbAdded(MultiSliderThumb item)
        {
            item.Owner = this;
    
            item.Visual = this.View.AddThumbVisual(item, this.Thumbs.IndexOf(item));
        }
    
        /// <summary>
        /// Clears the owner and has the view drop the thumb's visual.
        /// </summary>
        private void OnThumbRemoved(MultiSliderThumb item)
        {
            item.Owner = null;
            this.View.RemoveThumbVisual(item);
        }
        #endregion
    
        #region Event Handling
    
        /// <summary>
        /// Any property update on an owned thumb marks the track dirty, whichever property changed.
        /// </summary>
        private void Item_PropertyUpdated(object sender, Infragistics.Controls.Charts.PropertyUpdatedEventArgs e)
        {
            this.TrackDirty();
        }
        #endregion
    
        #region Methods
        
        #region NotifySizeChanged
    
        [DontObfuscate]
        [SuppressWidgetMember]
        public void NotifySizeChanged()
        {
            this.View.NotifySizeChanged();
        }
        #endregion // NotifySizeChanged
        /// <summary>
        /// Passes the host canvas to the view unchanged.
        /// </summary>
        public void ProvideContainer(Canvas canvas)
        {
            this.View.ProvideContainer(canvas);
        }

        /// <summary>
        /// The drag handlers call this after each step so a dragged thumb and its callout update
        /// during the gesture rather than at release.
        /// </summary>
        public void Flush()
        {
            this.View.Flush();
        }
    
        /// <summary>
        /// Sets the flag UpdateVisuals consumes and asks the view to redraw; the null check lets it
        /// run while View is unset.
        /// </summary>
        public void TrackDirty()
        {
            this._trackDirty = true;
    
            if (this.View != null)
            {
                this.View.MakeDirty();
            }
        }
        #endregion

        #region Interface Implementations
    
        #region ISliderTrackOwner Implementations
    
        /// <summary>
        /// Snaps a 0..1 position to a whole multiple of Step on the Min..Max scale and converts it
        /// back to a fraction; with Step NaN the position passes through. Example: Min 0, Max 100,
        /// Step 10 and 0.37 give 37, then 3.7 steps, rounded to 4, so 0.4. Math.Round rounds halves
        /// to even, so 0.25 becomes 0.2. The result is not clamped to 0..1.
        /// </summary>
        double ISliderTrackOwner.UpdateActualPosition(double oldValue, double newValue)
        {
            if (double.IsNaN(this.Step))
            {
                return newValue;
            }
    
            return (Math.Round((this.Min + newValue * (Max - Min)) / this.Step) * this.Step - this.Min) / (Max - Min);
        }
    
        /// <summary>
        /// Linear map from fraction to value: with Min 0 and Max 100, 0.4 gives 40; fractions
        /// outside 0..1 give values outside Min..Max.
        /// </summary>
        double ISliderTrackOwner.UpdateThumbValue(double actualPosition)
        {
            return this.Min + actualPosition * (Max - Min);
        }
    
        /// <summary>
        /// Inverse of UpdateThumbValue: value 25 on a 0..100 scale gives 0.25, and since nothing is
        /// clamped, 150 gives 1.5.
        /// </summary>
        double ISliderTrackOwner.UpdateThumbPosition(double value)
        {
            return (value - this.Min) / (Max - Min);
        }
        #endregion
    
        #endregion

        #region Private Methods
        /// <summary>
        /// Y-axis counterpart of UpdateActualPosition using YMin, YMax and YStep; the YPosition
        /// case in PropertyUpdated carries a worked example.
        /// </summary>
        private double UpdateActualYPosition(double oldValue, double newValue)
        {
            if (double.IsNaN(this.YStep))
            {
                return newValue;
            }
    
            return (Math.Round((this.YMin + newValue * (YMax - YMin)) / this.YStep) * this.YStep - this.YMin) / (YMax - YMin);
        }
    
        /// <summary>
        /// Converts the snapped Y fraction into a value on the YMin..YMax scale, e.g. 0.4 on 0..100
        /// gives 40.
        /// </summary>
        private double UpdateYThumbValue(double actualPosition)
        {
            return this.YMin + actualPosition * (YMax - YMin);
        }
    
        /// <summary>
        /// Inverse of UpdateYThumbValue; a value of 37 on 0..100 gives 0.37 before any snapping.
        /// </summary>
        private double UpdateYThumbPosition(double value)
        {
            return (value - this.YMin) / (YMax - YMin);
        }
        #endregion

        #region Events
        #region ThumbValueChanging
    
        /// <summary>
        /// Raised from OnThumbValueUpdated with each new thumb value, and once more at mouse-up
        /// after a thumb drag, just before ThumbValueChanged.
        /// </summary>
        public event MultiSliderThumbValueChangingEventHandler ThumbValueChanging;
        #endregion
    
        #region ThumbValueChanged
    
        /// <summary>
        /// Raised here only when a thumb drag ends, carrying the thumb's Value at release.
        /// </summary>
        public event MultiSliderThumbValueChangingEventHandler ThumbValueChanged;
        #endregion
    
        #region YValueChanging
    
        /// <summary>
        /// Raised for each change of YValue made through its setter, via OnYValueUpdated, and again
        /// at the end of a thumb drag in the two-dimensional layout.
        /// </summary>
        public event MultiSliderYValueChangingEventHandler YValueChanging;
        #endregion
    
        #region YValueChanged
    
        /// <summary>
        /// Raised only at the end of a thumb drag in the two-dimensional layout, with the current
        /// YValue.
        /// </summary>
        public event MultiSliderYValueChangingEventHandler YValueChanged;
        #endregion
        #endregion

        #region Interface Implementations
    
        #region ISliderTrackOwner Implementations
    
        /// <summary>
        /// Relays a thumb's value change as ThumbValueChanging with the new value; the originator
        /// is cast to MultiSliderThumb, so passing any other non-null object throws
        /// InvalidCastException.
        /// </summary>
        void ISliderTrackOwner.OnThumbValueUpdated(object originator, double oldValue, double newValue)
        {
            if (this.ThumbValueChanging != null)
            {
                this.ThumbValueChanging(this, new MultiSliderThumbValueChangingEventArgs() { Value = newValue, Thumb = (MultiSliderThumb)originator });
            }
        }
        #endregion
    
        #endregion 
    
        #region Private Methods
    
        /// <summary>
        /// Called from the YValue case of PropertyUpdated with this slider as originator; handlers
        /// receive only the new value.
        /// </summary>
        private void OnYValueUpdated(object originator, double oldValue, double newValue)
        {
            if (this.YValueChanging != null)
            {
                this.YValueChanging(this, new MultiSliderYValueChangingEventArgs() { Value = newValue });
            }
        }
        #endregion 
    }
}
