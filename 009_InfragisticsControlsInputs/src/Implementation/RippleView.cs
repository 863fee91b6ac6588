/*
 * Draws click ripples and a hover tint for a Ripple model inside a Grid supplied by the host.
 * OnContainerProvided must run first: it makes the grid ignore hit testing, adds a non-clipping
 * Canvas for ripple ellipses and tells the model the view is ready. OnEventSourceChanged moves
 * mouse subscriptions from the previous event-source element to the model's current one. Mouse-up,
 * enter and leave on that element then reach the model, with click positions measured relative to
 * the grid. The model calls back to create, animate and remove ellipses and to set or clear the
 * hover background.
 */
using Infragistics;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
namespace Infragistics.Controls.Inputs.Implementation
{
    internal class RippleView : InputViewBase, IRippleView
    {
        private FontInfo _font;

        private System.Windows.FrameworkElement _source;
        private bool _attached = true;
        public RippleView()
        {
        }

        public Ripple Model { get; set; }


        public void OnInit()
        {
        }
        public bool Ready()
        {
            return true;
        }

        private System.Windows.Controls.Grid Container { get; set; }
        public Grid ContentGrid { get; private set; }
        public void OnSizeChanged(System.Windows.Size newSize)
        {
            // Keeps the ripple canvas exactly the size of the new area. Ripples use canvas
            // coordinates, so a stale size would misplace them.
            ContentCanvas.Width = newSize.Width;
            ContentCanvas.Height = newSize.Height;
        }

        public System.Windows.Controls.Canvas ContentCanvas { get; private set; }
        public void OnContainerProvided(object container)
        {
            Container = ((System.Windows.Controls.Grid)container);


            ContentGrid = Container;
            // With hit testing off on the grid, the grid and every ripple inside it let mouse
            // input pass through to what lies beneath.
            ContentGrid.IsHitTestVisible = false;
            ContentGrid.HorizontalAlignment = HorizontalAlignment.Stretch;
            ContentGrid.VerticalAlignment = VerticalAlignment.Stretch;

            this.ContentCanvas = new Canvas();
            // Without clipping, a ripple may grow past the canvas edges.
            ContentCanvas.ClipToBounds = false;
            ContentCanvas.HorizontalAlignment = HorizontalAlignment.Stretch;
            ContentCanvas.VerticalAlignment = VerticalAlignment.Stretch;
            ContentGrid.Children.Add(ContentCanvas);

            this.Model.OnViewReady();

        }

        public void OnEventSourceChanged()
        {

            // A null source on the model unhooks the previous element. If both are null, the else
            // branch finds them equal and does nothing.
            if (Model.EventSource == null && _source != null)
            {
                _source.PreviewMouseUp -= EventSource_Clicked;
                _source.MouseEnter -= EventSource_MouseEnter;
                _source.MouseLeave -= EventSource_MouseLeave;

                _source = null;
            }
            else
            {
                // The event source must be a FrameworkElement or the cast throws. Handlers are
                // moved only when the element really changes, so the same element is never
                // subscribed twice.
                var fe = (System.Windows.FrameworkElement)Model.EventSource;
                if (_source != fe)
                {
                    if (_source != null)
                    {
                        _source.PreviewMouseUp -= EventSource_Clicked;
                        _source.MouseEnter -= EventSource_MouseEnter;
                        _source.MouseLeave -= EventSource_MouseLeave;
                    }
                    _source = fe;
                    // PreviewMouseUp tunnels before children see the event, so a ripple starts
                    // even when a child marks the mouse-up as handled.
                    _source.PreviewMouseUp += EventSource_Clicked;
                    _source.MouseEnter += EventSource_MouseEnter;
                    _source.MouseLeave += EventSource_MouseLeave;
                }
            }

        }

        private void EventSource_MouseLeave(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            Model.OnLeave();
        }

        private void EventSource_MouseEnter(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            this.Model.OnEnter();
        }

        private void EventSource_Clicked(object sender, System.Windows.Input.MouseButtonEventArgs arg1)
        {

            if (this._source == null)
                return;
            // The click point is taken relative to the container, and the container's actual width
            // and height are passed along for the model to use.
            var point = arg1.GetPosition(this.Container);
            double x = point.X;
            double y = point.Y;
            this.Model.StartRipple(x, y, Container.ActualWidth, Container.ActualHeight);
        }

        public void UpdateHoverElement()
        {
            // Applies the hover color only while the model reports hover. Clearing it is left to
            // RemoveHoverColor.
            if (this.Model.IsHovered)
            {
                this.Container.SetBackgroundColor(this.Model.ActualHoverColor);
            }
        }

        public void RemoveHoverColor()
        {
            this.Container.Background = new SolidColorBrush(Colors.Transparent);
        }

        public void SetHoverColor()
        {
            this.Container.SetBackgroundColor(this.Model.ActualHoverColor);
        }

        /// <summary>
        /// Makes an ellipse 2×radius wide and high at (left, top) on the canvas, drawn at half
        /// opacity and scaled to 30% around its center. For example, radius 50 gives a 100×100
        /// ellipse first seen as 30×30 in the same center. The returned object is what
        /// RemoveRippleElement and CreateRippleEffect expect.
        /// </summary>
        public object CreateRippleElement(double left, double top, double radius)
        {

            System.Windows.Shapes.Ellipse ele = new System.Windows.Shapes.Ellipse();

            ele.ClipToBounds = false;

            ele.Width = radius * 2;
            ele.Height = radius * 2;

            System.Windows.Controls.Canvas.SetTop(ele, top);

            System.Windows.Controls.Canvas.SetLeft(ele, left);

            ele.SetFill(this.Model.ActualRippleColor);

            ele.IsHitTestVisible = false;

            ele.Opacity = 0.5;
            ele.RenderTransform = new ScaleTransform() { ScaleX = 0.3, ScaleY = 0.3 };
            ele.RenderTransformOrigin = new System.Windows.Point(0.5, 0.5);
            ContentCanvas.Children.Add(ele);

            return ele;
        }

        public void RemoveRippleElement(object ele)
        {
            // The object must be an ellipse from CreateRippleElement, whose parent is the ripple
            // canvas.
            var inkPresenter = (System.Windows.Shapes.Ellipse)ele;
            ((Panel)((object)inkPresenter.Parent)).Children.Remove(inkPresenter);
        }
        public void EnsureAnimationFactory()
        {
            // The factory's dispatcher is shared. The first view to call sets it from its
            // container, and later calls keep that value.
            if (KeyFrameAnimationFactory.Dispatcher == null)
            {
                KeyFrameAnimationFactory.Dispatcher = this.Container.Dispatcher;
            }
        }

        public AnimationKeyFrameEffect CreateRippleEffect(object ele, AnimationKeyFrameEffectTiming timing)
        {
            // Wraps the ellipse in a key-frame effect with the model's timing. The call creates
            // the effect without starting it.
            return new AnimationKeyFrameEffect(ele, AnimationKeyFrameEffectTargetType.AnimationKeyFrameEffectTargetTypeFeBindable, null, timing);
        }

        private void EventProxy_OnMouseEnter(System.Windows.Point point)
        {

        }

        public void OnAttachedToUI()
        {
            this._attached = true;

            // Re-running the subscription logic rehooks a source that changed while detached. For
            // an unchanged source it adds no extra handlers.
            this.OnEventSourceChanged();
        }

        public void OnDetachedFromUI()
        {
            this._attached = false;
        }
    }
}
