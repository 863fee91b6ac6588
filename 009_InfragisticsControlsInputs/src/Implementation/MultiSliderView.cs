/*
 * Connects a MultiSlider model to a WPF Canvas and must receive that canvas through
 * ProvideContainer before it can draw or take input. That call subscribes canvas mouse events and
 * forwards canvas-relative positions to the model. It also moves every visual's paths and callout
 * text blocks onto the canvas and schedules a redraw. Redraws are coalesced: MakeDirty queues a
 * single Undirty on the dispatcher while the dirty flag is set, and Flush runs it at once. Undirty
 * asks the model to refresh the visuals, then Render copies each visual's offsets into
 * TranslateTransforms. The view owns the thumb, range, bar and callout visual lists that the model
 * edits through its add, remove and lookup helpers.
 */
using Infragistics.Collections;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Windows.Threading;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class MultiSliderView
    {

        #region Fields
        /// <summary>
        /// Stays true from MakeDirty until Undirty runs, so any number of MakeDirty calls in
        /// between queue only one dispatcher callback.
        /// </summary>
        private bool _isDirty;
        /// <summary>
        /// Stays null until ProvideContainer. MakeDirty ignores calls before then, while
        /// NotifySizeChanged, GetMouseCapture and the cursor helpers dereference it directly and
        /// need a canvas.
        /// </summary>
        private System.Windows.Controls.Canvas _canvas;
        /// <summary>
        /// Holds the result of the last CaptureMouse call. ReleaseMouseCapture acts only when it is
        /// true.
        /// </summary>
        private bool _mouseCaptured;
        private Infragistics.FontInfo _currentCalloutFontInfo;
        private int _currentCalloutFontVersion = -1;

        #endregion //Fields

        #region Constructor
        public MultiSliderView(MultiSlider model)
        {
            this.Model = model;
            this.ThumbVisuals = new List<IMultiSliderTrackThumbVisual>();
            this.RangeVisuals = new List<IMultiSliderTrackRangeVisual>();
            // The bar visual is created here, while the thumb, range and callout lists start empty
            // and are filled later through AddThumbVisual and GetCalloutForThumb.
            this.BarVisual = new DefaultMultiSliderTrackBarVisual();
            this.CalloutVisuals = new List<IMultiSliderTrackThumbCalloutVisual>();
        }
        #endregion //Constructor

        #region IInputElement members
        public void OnDetachedFromUI() { }
        public void OnAttachedToUI() { }
        #endregion //IInputElement members

        #region Properties

        #region Public Properties


        #region ThumbVisuals
        protected internal List<IMultiSliderTrackThumbVisual> ThumbVisuals
        {
            get;
            set;
        }
        #endregion //ThumbVisuals

        #region RangeVisuals
        protected internal List<IMultiSliderTrackRangeVisual> RangeVisuals
        {
            get;
            set;
        }
        #endregion //RangeVisuals

        #region BarVisual
        protected internal IMultiSliderTrackBarVisual BarVisual
        {
            get;
            set;
        }
        #endregion //BarVisual

        #region CalloutVisuals
        protected internal List<IMultiSliderTrackThumbCalloutVisual> CalloutVisuals
        {
            get;
            set;
        }
        #endregion //CalloutVisuals

        #region Model
        public MultiSlider Model
        {
            get;
            private set;
        }
        #endregion //Model

        #endregion //Public Properties

        #endregion //Properties

        #region Methods

        #region Public

        #region MakeDirty
        /// <summary>
        /// The callback runs at Normal priority after the current work. For example, three property
        /// changes in one handler produce a single model update and render.
        /// </summary>
        public void MakeDirty()
        {
            if (_canvas == null)
                return;

            if (!this._isDirty)
            {
                this._isDirty = true;
                this._canvas.Dispatcher.BeginInvoke(new Action(this.Undirty),
                   DispatcherPriority.Normal);
            }
        }
        #endregion //MakeDirty

        #region Flush
        /// <summary>
        /// Runs the pending update synchronously. If nothing is dirty it does nothing, and a
        /// callback already queued later finds the flag cleared and returns.
        /// </summary>
        public void Flush()
        {
            this.Undirty();
        }
        #endregion //Flush

        #region Undirty
        private void Undirty()
        {
            if (!this._isDirty)
                return;

            // The flag is cleared before the update, so a MakeDirty raised during UpdateVisuals or
            // Render queues a fresh pass instead of being lost.
            this._isDirty = false;
            // The model refreshes the visuals first, so that Render reads their current TranslateX
            // and TranslateY rather than stale offsets.
            this.Model.UpdateVisuals();
            this.Render();
        }
        #endregion //Undirty

        #region Render

        /// <summary>
        /// Only moves visuals and never rebuilds geometry. Each callout is moved twice: its paths
        /// by the visual's offsets and its text by the separate TextTranslateX and TextTranslateY.
        /// </summary>
        private void Render()
        {
            for (int i = 0; i < ThumbVisuals.Count; i++)
            {
                this.TransformPaths(ThumbVisuals[i].AllPaths, ThumbVisuals[i].TranslateX, ThumbVisuals[i].TranslateY);
            }

            for (int i = 0; i < RangeVisuals.Count; i++)
            {
                this.TransformPaths(RangeVisuals[i].AllPaths, RangeVisuals[i].TranslateX, RangeVisuals[i].TranslateY);
            }
            this.TransformPaths(BarVisual.AllPaths, BarVisual.TranslateX, BarVisual.TranslateY);

            for (int i = 0; i < CalloutVisuals.Count; i++)
            {
                this.TransformPaths(CalloutVisuals[i].AllPaths, CalloutVisuals[i].TranslateX, CalloutVisuals[i].TranslateY);
                this.TransformTextBlock(CalloutVisuals[i].CalloutText, CalloutVisuals[i].TextTranslateX, CalloutVisuals[i].TextTranslateY);
            }
        }

        private void TransformTextBlock(TextBlock text, double translateX, double translateY)
        {
            // A WPF element's default RenderTransform is the identity transform, so the first call
            // installs a TranslateTransform. The cast below relies on any non-identity transform
            // already on the element being one set here.
            if (text.RenderTransform == null || text.RenderTransform.GetMatrix().IsIdentity)
                text.RenderTransform = new TranslateTransform();

            TranslateTransform tform = (TranslateTransform)text.RenderTransform;
            tform.X = translateX;
            tform.Y = translateY;
        }

        /// <summary>
        /// Applies the same offset to every path in the list. A zero offset leaves an identity
        /// TranslateTransform, which is simply replaced by a new one on the next pass.
        /// </summary>
        private void TransformPaths(IList<Path> allPaths, double translateX, double translateY)
        {
            for (int i = 0; i < allPaths.Count; i++)
            {
                var p = allPaths[i];
                if (p.RenderTransform == null || p.RenderTransform.GetMatrix().IsIdentity)
                    p.RenderTransform = new TranslateTransform();

                TranslateTransform tform = (TranslateTransform)p.RenderTransform;
                tform.X = translateX;
                tform.Y = translateY;
            }
        }
        #endregion //Render

        #region ProvideContainer
        public void ProvideContainer(Canvas canvas)
        {
            // A transparent brush, unlike a null background, makes the whole canvas area
            // hit-testable, so mouse events arrive over empty space too. The model receives every
            // pointer event from the canvas and works out what was hit from the position.
            canvas.Background = new SolidColorBrush(Colors.Transparent);
            _canvas = canvas;
                 _canvas.MouseEnter += _canvas_MouseEnter;
                   _canvas.MouseLeave += _canvas_MouseLeave;
                   _canvas.MouseMove += _canvas_MouseMove;
            _canvas.MouseLeftButtonDown += _canvas_MouseLeftButtonDown;
                   _canvas.MouseLeftButtonUp += _canvas_MouseLeftButtonUp;
                   _canvas.MouseWheel += _canvas_MouseWheel;
            _canvas.LostMouseCapture += _canvas_LostMouseCapture;


            // Visuals that exist before the canvas is known are parented now, and MakeDirty
            // schedules the first model update and render.
            this.Attach(this.ThumbVisuals, this.RangeVisuals, this.BarVisual, this.CalloutVisuals);
            this.MakeDirty();
        }

        private void _canvas_LostMouseCapture(object sender, MouseEventArgs e)
        {
        }

        private void _canvas_MouseWheel(object sender, MouseWheelEventArgs e)
        {
            // One standard wheel notch (Delta 120) becomes 0.1 and a notch in the opposite
            // direction becomes -0.1.
            this.Model.OnMouseWheel(e.GetPosition(_canvas), e.Delta / 1200.0);
        }

        private void _canvas_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            // The boolean is true when the mouse event was promoted from stylus or touch input.
            this.Model.OnMouseLeftButtonUp(e.GetPosition(_canvas), e.StylusDevice != null);
        }

        private void _canvas_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
          
            // Only the button-down event is marked handled, and only when the model reports it
            // consumed the press.
            bool  handled = this.Model.OnMouseLeftButtonDown(e.GetPosition(_canvas), e.StylusDevice != null);
            e.Handled = handled;
        }

        private void _canvas_MouseMove(object sender, MouseEventArgs e)
        {

            this.Model.OnMouseMove(e.GetPosition(_canvas));
        }

        /// <summary>
        /// Does nothing if capture was never successfully acquired through GetMouseCapture.
        /// </summary>
        public void ReleaseMouseCapture()
        {
            if (_mouseCaptured)
            {
                this._canvas.ReleaseMouseCapture();
            }
        }

        private void _canvas_MouseLeave(object sender, MouseEventArgs e)
        {
           this.Model.OnMouseLeave(e.GetPosition(_canvas));
        }

        private void _canvas_MouseEnter(object sender, MouseEventArgs e)
        {
            this.Model.OnMouseEnter(e.GetPosition(_canvas));
        }


        #endregion ProvideContainer

        #region NotifySizeChanged
        /// <summary>
        /// Reports the canvas's full actual size as the viewport with origin (0,0). It is called
        /// after size changes and needs the canvas to be set.
        /// </summary>
        public void NotifySizeChanged()
        {
            double w = _canvas.ActualWidth;
            double h = _canvas.ActualHeight;
            this.Model.OnViewportChanged(0, 0, w, h);
        }
        #endregion //NotifySizeChanged

        #region GetMouseCapture
        public void GetMouseCapture()
        {
            _mouseCaptured = _canvas.CaptureMouse();
        }
        #endregion //GetMouseCapture

        #region Attach
        /// <summary>
        /// Adding order sets drawing order, because later Canvas children draw over earlier ones
        /// when no ZIndex is set: bar first, then ranges, thumbs and callouts on top.
        /// </summary>
        public void Attach(List<IMultiSliderTrackThumbVisual> thumbVisuals, List<IMultiSliderTrackRangeVisual> rangeVisuals, IMultiSliderTrackBarVisual barVisual, List<IMultiSliderTrackThumbCalloutVisual> calloutVisuals)
        {
            this.AttachPaths(barVisual.AllPaths);
            for (int i = 0; i < rangeVisuals.Count; i++)
            {
                this.AttachPaths(rangeVisuals[i].AllPaths);
            }

            for (int i = 0; i < thumbVisuals.Count; i++)
            {
                this.AttachPaths(thumbVisuals[i].AllPaths);
            }


            for (int i = 0; i < calloutVisuals.Count; i++)
            {
                this.AttachPaths(calloutVisuals[i].AllPaths);
                this.AttachTextBlock(calloutVisuals[i].CalloutText);
            }

        }

        private void AttachTextBlock(TextBlock textBlock)
        {
            // An element can have only one parent, so it is first removed from its previous Panel.
            // The cast assumes that parent is a Panel.
            if (textBlock.Parent != null)
            {
                var tb1 = (Panel)textBlock.Parent;
                tb1.Children.Remove(textBlock);
            }
            // Disabling hit testing lets clicks over the text fall through to the canvas handlers.
            textBlock.IsHitTestVisible = false;
            this._canvas.Children.Add(textBlock);
        }

        /// <summary>
        /// Same re-parenting rule as for text blocks. Hit testing is turned off on each path so
        /// that the canvas, not the shape, receives the mouse events.
        /// </summary>
        private void AttachPaths(System.Collections.Generic.IList<Path> paths)
        {
            foreach (var path in paths)
            {
                if (path.Parent != null)
                {
                    var p1 = (Panel)path.Parent;
                    p1.Children.Remove(path);
                }
                path.IsHitTestVisible = false;
                this._canvas.Children.Add(path);
            }
        }
        #endregion Attach

        #region GetDefaultThumbCalloutTextStyle
        /// <summary>
        /// Each call returns a new FontInfo with Verdana at size 10.
        /// </summary>
        public Infragistics.FontInfo GetDefaultThumbCalloutTextStyle()
        {
            return new FontInfo()
            {
                FontFamily = new FontFamily("Verdana"),
                FontSize = 10
            };
        }



        #endregion //GetDefaultThumbCalloutTextStyle

        #region UpdateTextBlock
        internal void UpdateTextBlock(TextBlock calloutText, string text, FontInfo fontInfo)
        {
            // Text is assigned only when it differs, avoiding needless layout invalidation on
            // every render pass.
            if (calloutText.Text != text)
                calloutText.Text = text;
            // The font is applied to each callout text block when it differs from the block's
            // current settings. A null FontFamily or FontSize keeps the existing one.
            if (_currentCalloutFontInfo != fontInfo)
                _currentCalloutFontInfo = fontInfo;
            if (fontInfo.FontFamily != null && calloutText.FontFamily != fontInfo.FontFamily)
                calloutText.FontFamily = fontInfo.FontFamily;
            if (fontInfo.FontSize.HasValue && calloutText.FontSize != fontInfo.FontSize.Value)
                calloutText.FontSize = fontInfo.FontSize.Value;
        }
        #endregion //UpdateTextBlock

        #region MeasureText
        /// <summary>
        /// Measuring against an infinite size returns the text's natural single-pass size rather
        /// than one constrained by the canvas.
        /// </summary>
        internal Size MeasureText(TextBlock calloutText)
        {

            calloutText.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
            return calloutText.DesiredSize;
        }
        #endregion //MeasureText

        #region EnsureHandCursor
        /// <summary>
        /// Each Ensure cursor method writes the Cursor property only when it differs, so calling
        /// them on every mouse move costs little.
        /// </summary>
        public void EnsureHandCursor()
        {
            if (this._canvas.Cursor != Cursors.Hand)
            {
                this._canvas.Cursor = Cursors.Hand;
            }
        }
        #endregion //EnsureHandCursor

        #region EnsureDefaultCursor
        public void EnsureDefaultCursor()
        {
            // A null Cursor makes the canvas fall back to the cursor inherited from its parent.
            if (this._canvas.Cursor != null)
            {
                this._canvas.Cursor = null;
            }
        }
        #endregion //EnsureDefaultCursor

        #region EnsureLeftRightCursor
        public void EnsureLeftRightCursor()
        {
            if (this._canvas.Cursor != Cursors.SizeWE)
            {
                this._canvas.Cursor = Cursors.SizeWE;
            }
        }
        #endregion //EnsureLeftRightCursor

        #region EnsureUpDownCursor
        public void EnsureUpDownCursor()
        {
            if (this._canvas.Cursor != Cursors.SizeNS)
            {
                this._canvas.Cursor = Cursors.SizeNS;
            }
        }
        #endregion //EnsureUpDownCursor

        #region EnsureAllWayCursor
        public void EnsureAllWayCursor()
        {
            if (this._canvas.Cursor != Cursors.SizeAll)
            {
                this._canvas.Cursor = Cursors.SizeAll;
            }
        }
        #endregion //EnsureAllWayCursor

        #region GetThumbVisual
        internal IMultiSliderTrackThumbVisual GetThumbVisual(MultiSliderThumb thumb)
        {
            return thumb.Visual;
        }
        #endregion //GetThumbVisual

        #region RemoveThumbVisual
        /// <summary>
        /// Detaches both the thumb's visual and its callout. Shapes leave the canvas only if one
        /// exists, but the list entries and the thumb's references are always cleared, so this also
        /// works before ProvideContainer.
        /// </summary>
        internal void RemoveThumbVisual(MultiSliderThumb item)
        {
            if (item.Visual != null)
            {
                if (this._canvas != null)
                {
                    foreach (var path in item.Visual.AllPaths)
                        this._canvas.Children.Remove(path);
                }
                this.ThumbVisuals.Remove(item.Visual);
                item.Visual = null;
            }

            if (item.CalloutVisual != null)
            {
                if (this._canvas != null)
                {
                    foreach (var path in item.CalloutVisual.AllPaths)
                        this._canvas.Children.Remove(path);
                    this._canvas.Children.Remove(item.CalloutVisual.CalloutText);
                }
                this.CalloutVisuals.Remove(item.CalloutVisual);
                item.CalloutVisual = null;
            }
        }
        #endregion //RemoveThumbVisual

        #region AddThumbVisual
        /// <summary>
        /// Inserting at index v keeps ThumbVisuals in the caller's order, and v must lie between 0
        /// and Count or List.Insert throws. The new visual is neither assigned to item.Visual nor
        /// parented on the canvas here.
        /// </summary>
        internal IMultiSliderTrackThumbVisual AddThumbVisual(MultiSliderThumb item, int v)
        {

            DefaultMultiSliderTrackThumbVisual visual = new DefaultMultiSliderTrackThumbVisual();
            this.ThumbVisuals.Insert(v, visual);
            return visual;
        }
        #endregion //AddThumbVisual

        #region GetCalloutForThumb
        /// <summary>
        /// Lazily creates one callout per thumb, so repeated calls return the same instance. The
        /// new callout is added to the list but not to the canvas.
        /// </summary>
        internal IMultiSliderTrackThumbCalloutVisual GetCalloutForThumb(MultiSliderThumb thumb)
        {
            if (thumb.CalloutVisual == null)
            {
                thumb.CalloutVisual = new DefaultMultiSliderTrackThumbCalloutVisual();
                CalloutVisuals.Add(thumb.CalloutVisual);
                return thumb.CalloutVisual;
            }
            return thumb.CalloutVisual;
        }
        #endregion //GetCalloutForThumb

        #region ForCalloutVisuals
        /// <summary>
        /// Count is read on every iteration, so the action sees a list that reflects any changes
        /// made while it runs.
        /// </summary>
        internal void ForCalloutVisuals(Action<IMultiSliderTrackThumbCalloutVisual> act)
        {
            for (int i = 0; i < CalloutVisuals.Count; i++)
            {
                act(CalloutVisuals[i]);
            }
        }
        #endregion //ForCalloutVisuals

        #endregion //Public

        #endregion Methods
    }
}
