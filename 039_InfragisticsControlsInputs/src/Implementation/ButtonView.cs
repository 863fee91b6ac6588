/*
 * Builds and drives the WPF visuals for a button model. When a Grid container is supplied, it
 * builds a Border holding a native WPF Button. That button's content is a Grid that stacks a
 * ripple under a label ContentControl, whose inner Grid starts with a ContentPresenter bound to
 * the model's external object. The model pushes state in through the Update* and On*Changed
 * methods, and the view forwards native mouse, focus and click events back to the model's On*
 * methods. Passing a null container is the teardown path: queued actions run and the border's
 * SizeChanged handler is removed.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Media;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// View half of the button. Everything except the Model setter assumes OnContainerProvided has
    /// already built the visual tree, since the element fields stay null until then.
    /// </summary>
    internal class ButtonView : InputViewBase, IButtonView
    {
        private FontInfo _font;
        /// <summary>
        /// Outer Border added to the container. It carries the background, corner radius, sizes and
        /// clip, receives the mouse events, and is what the Button property exposes.
        /// </summary>
        private Border _nativeButton;
        /// <summary>
        /// Inner WPF Button inside the border. It receives the padding, enabled state, cursor and
        /// fonts, and raises the click and focus events.
        /// </summary>
        private System.Windows.Controls.Button _actualNativeButton;
        /// <summary>
        /// Implementation object of the XamRipple placed in the button content; ripple colours, the
        /// disabled flag and the clip are set through it.
        /// </summary>
        private Ripple _ripple;
        private ContentControl _containerLabel;
        /// <summary>
        /// Grid inside the label; its first child is the bound ContentPresenter until
        /// ClearButtonContent empties it, and GetButtonContent returns child 0.
        /// </summary>
        private Grid _containerLabelChildren;
        private object _childContentComponent;
        private ContentControl _subContentContainer;
        private ContentPresenter _containerLabelPresenter;
        /// <summary>
        /// Teardown actions: each runs once when a null container arrives, and the list is then
        /// cleared.
        /// </summary>
        private List<Action> _events = new List<Action>();
        private bool _attached = true;
        /// <summary>
        /// NaN means no override. UpdateMinWidth and UpdateMinHeight only store these values;
        /// UpdateSize applies them on top of the density minimums.
        /// </summary>
        private double _minWidth = double.NaN;
        private double _minHeight = double.NaN;

        public ButtonView()
        {
        }

        /// <summary>
        /// Must be set before OnContainerProvided, which reads the background, corner radius,
        /// density, display type and external object from it.
        /// </summary>
        public Button Model { get; set; }

        public void OnInit()
        {
        }

        /// <summary>
        /// Always true, so UpdateNativeButton always applies its settings.
        /// </summary>
        public bool Ready()
        {
            return true;
        }

        internal Grid Container { get; set; }

        /// <summary>
        /// Returns the outer Border, not the inner WPF Button.
        /// </summary>
        public object Button
        {
            get
            {
                return this._nativeButton;
            }
        }

        public object Label
        {
            get
            {
                return this._containerLabel;
            }
        }

        /// <summary>
        /// A non-null argument must be a Grid, or the cast below throws InvalidCastException. Null
        /// tears down instead of building.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            if (container == null)
            {
                foreach (var action in _events)
                {
                    action();
                }
                this._events.Clear();

                // Guards the case where null arrives before any tree was built.
                if (this._nativeButton != null)
                    this._nativeButton.SizeChanged -= this.NativeButton_SizeChanged;
                return;
            }

            this.Container = (Grid)container;

            var grid = this.Container;

            var border = new Border();
            // Subscribed before sizing so every size change of the border, including the first
            // layout, recomputes the ripple clip.
            border.SizeChanged += this.NativeButton_SizeChanged;

            var nativeButton = new System.Windows.Controls.Button();
            nativeButton.Margin = this.Thickness(0.0);
            nativeButton.HorizontalAlignment = HorizontalAlignment.Stretch;
            nativeButton.VerticalAlignment = VerticalAlignment.Stretch;
            nativeButton.HorizontalContentAlignment = HorizontalAlignment.Stretch;
            nativeButton.VerticalContentAlignment = VerticalAlignment.Stretch;
            nativeButton.Foreground = new SolidColorBrush(Colors.Black);
            this._actualNativeButton = nativeButton;
            // Transparent background and border brush let the outer Border's background and
            // rounded corners show through; a null FocusVisualStyle removes the default dashed
            // focus rectangle.
            this._actualNativeButton.Background = new SolidColorBrush(Colors.Transparent);
            this._actualNativeButton.BorderBrush = new SolidColorBrush(Colors.Transparent);
            this._actualNativeButton.FocusVisualStyle = null;
           
            this._nativeButton = border;
            this._nativeButton.Child = nativeButton;
            // Must follow the assignment of _nativeButton, because UpdateSize returns early while
            // it is null.
            this.UpdateSize();
            this._nativeButton.BorderBrush = new SolidColorBrush(Colors.Transparent);
            this._nativeButton.BorderThickness = this.Thickness(.0);
            // Direct casts: these throw if the model's actual values are not a Brush and a
            // CornerRadius.
            this._nativeButton.Background = (Brush)this.Model.ActualBackgroundColor;
            this._nativeButton.CornerRadius = (CornerRadius)this.Model.ActualCornerRadius;
            this.UpdateNativeButton();
            // Hooks the native events now that both the Border and the inner Button exist.
            OnAttachedToUI();

            grid.Children.Add((UIElement) this._nativeButton);
            // Keeps the ripple and content from drawing outside the container.
            grid.ClipToBounds = true;
            var grid1 = new Grid();
            grid1.HorizontalAlignment = HorizontalAlignment.Stretch;
            grid1.VerticalAlignment = VerticalAlignment.Stretch;
            XamRipple ripple = new XamRipple();
            // The ripple takes its pointer input from the inner button rather than from itself.
            ripple.EventSource = nativeButton;
            ripple.IsCentered = false;
            ripple.IsHoverEnabled = true;
            this._ripple = ripple.Implementation;
            grid1.Children.Add(ripple);
            // Ripple and label share one Grid cell; the label is added second, so it draws above
            // the ripple.
            this._actualNativeButton.Content = (object) grid1;
            var contentControl = new ContentControl();
            // Default label font, which UpdateTextStyle can later override. The string "400"
            // converts to the normal weight, and the size is 0.875 rem via GetRemSize.
            contentControl.FontFamily = new FontFamily("'Segoe UI', Verdana");
            contentControl.FontWeight = (FontWeight)new FontWeightConverter().ConvertFrom("400");
            contentControl.FontSize = this.GetRemSize(0.875);
            contentControl.Cursor = System.Windows.Input.Cursors.Arrow;
            this._containerLabel = contentControl;
            this._containerLabelChildren = new Grid();
            this._containerLabel.Content = this._containerLabelChildren;
            grid1.Children.Add((UIElement) contentControl);
            this._subContentContainer = contentControl;
           
            var contentPresenter = new ContentPresenter();
            contentPresenter.HorizontalAlignment = HorizontalAlignment.Left;
            contentPresenter.VerticalAlignment = VerticalAlignment.Center;
            // Binds to the Content property of the model's external object, so the presenter
            // follows that value whenever the source raises change notification.
            contentPresenter.SetBinding(ContentPresenter.ContentProperty, new Binding()
            {
                Path = new PropertyPath("Content", new object[] { }),
                Source = this.Model.ExternalObject
            });
            this._containerLabelChildren.Children.Add((UIElement)contentPresenter);
            this._containerLabelPresenter = contentPresenter;

            // The model is told last, once the whole tree and the event hooks exist.
            this.Model.OnViewReady();
        }

        /// <summary>
        /// Clips the ripple to the border's rounded shape. The origin is shifted by minus the inner
        /// padding because the ripple sits inside the padded content. With a border width w, the
        /// radius shrinks by w/2 and the size by 2w. For example, a 100x40 border, w = 2, top-left
        /// radius 4 and left padding 16 give a 96x36 clip at x = -16 with radius 3. Only the
        /// top-left radius is used for all corners.
        /// </summary>
        private void NativeButton_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            var cornerRadiusTopLeft = _nativeButton.CornerRadius.TopLeft;
            var left = -_actualNativeButton.Padding.Left;
            var top = -_actualNativeButton.Padding.Top;
            var width = e.NewSize.Width;
            var height = e.NewSize.Height;
            if (!double.IsNaN(Model.ActualBorderWidth))
            {
                cornerRadiusTopLeft = _nativeButton.CornerRadius.TopLeft - Model.ActualBorderWidth * 0.5;
                width = e.NewSize.Width - Model.ActualBorderWidth * 2;
                height = e.NewSize.Height - Model.ActualBorderWidth * 2;
            }
            _ripple.ExternalObject.Clip = new RectangleGeometry(new Rect(left, top, width, height), cornerRadiusTopLeft, cornerRadiusTopLeft);
        }

        public void OnDisableRippleChanged()
        {
            this._ripple.IsDisabled = this.Model.ActualDisableRipple;
        }

        /// <summary>
        /// Sizes the border by display type and density, then applies the stored minimum overrides,
        /// then sets the Icon clip. Call it after changing density, display type, content padding
        /// or the minimum overrides.
        /// </summary>
        public void UpdateSize()
        {
            if (this._nativeButton == null)
                return;
            // Defaults before the density switch for the icon, Fab and normal sizes and paddings.
            // Densities not matched by the switch keep these values.
            var SMALLICON_MINWIDTH = this.GetRemSize(2.25);
            var SMALLICON_HEIGHT = this.GetRemSize(2.25);
            var SMALLICON_MINHEIGHT = this.GetRemSize(2.25);
            var SMALLICON_WIDTH = this.GetRemSize(2.25);
            var SMALLFAB_MINWIDTH = this.GetRemSize(3.5);
            var SMALLFAB_MINHEIGHT = this.GetRemSize(3.5);
            var SMALLFAB_HEIGHT = this.GetRemSize(3.5);
            var SMALLFAB_WIDTH = this.GetRemSize(3.5);
            var SMALLRECT_MINWIDTH = this.GetRemSize(5.5);
            var SMALLRECT_MINHEIGHT = this.GetRemSize(2.25);
            Thickness ZEROSPACE = this.Thickness(0.0);
            Thickness SATURNFAB_PADDING = this.Thickness(this.GetRemSize(0.9375));
            Thickness SMALLRECT_PADDING = this.Thickness(this.GetRemSize(1.0), this.GetRemSize(0.5625), this.GetRemSize(1.0), this.GetRemSize(0.5625));
            // Example: Compact gives a rectangular button 0.5 rem horizontal and 0.09375 rem
            // vertical padding with a 0.5 rem minimum height, while its minimum width stays at the
            // 5.5 rem default.
            switch (this.Model.ActualDensity)
            {
                case ControlDisplayDensity.Comfortable:
                    SMALLRECT_PADDING = this.Thickness(this.GetRemSize(0.75), this.GetRemSize(0.375), this.GetRemSize(0.75), this.GetRemSize(0.375));
                    SMALLRECT_MINHEIGHT = this.GetRemSize(1.875);
                    SMALLFAB_MINWIDTH = this.GetRemSize(3.0);
                    SMALLFAB_MINHEIGHT = this.GetRemSize(3.0);
                    SMALLFAB_HEIGHT = this.GetRemSize(3.0);
                    SMALLFAB_WIDTH = this.GetRemSize(3.0);
                    SATURNFAB_PADDING = this.Thickness(this.GetRemSize(0.6875));
                    break;
                case ControlDisplayDensity.Cosy:
                    SMALLRECT_PADDING = this.Thickness(this.GetRemSize(1.0), this.GetRemSize(0.1875), this.GetRemSize(1.0), this.GetRemSize(0.1875));
                    SMALLRECT_MINHEIGHT = this.GetRemSize(1.5);
                    SMALLFAB_MINHEIGHT = this.GetRemSize(2.5);
                    SMALLFAB_MINWIDTH = this.GetRemSize(2.5);
                    SMALLFAB_WIDTH = this.GetRemSize(2.5);
                    SMALLFAB_HEIGHT = this.GetRemSize(2.5);
                    SATURNFAB_PADDING = this.Thickness(this.GetRemSize(0.4375));
                    break;
                case ControlDisplayDensity.Compact:
                    SMALLRECT_PADDING = this.Thickness(this.GetRemSize(0.5), this.GetRemSize(0.09375), this.GetRemSize(0.5), this.GetRemSize(0.09375));
                    SMALLRECT_MINHEIGHT = this.GetRemSize(0.5);
                    SMALLFAB_MINHEIGHT = this.GetRemSize(1.5);
                    SMALLFAB_MINWIDTH = this.GetRemSize(1.5);
                    SMALLFAB_WIDTH = this.GetRemSize(1.5);
                    SMALLFAB_HEIGHT = this.GetRemSize(1.5);
                    SATURNFAB_PADDING = this.Thickness(this.GetRemSize(0.21875));
                    SMALLICON_MINHEIGHT = this.GetRemSize(1.0);
                    SMALLICON_MINWIDTH = this.GetRemSize(1.0);
                    SMALLICON_WIDTH = this.GetRemSize(1.0);
                    SMALLICON_HEIGHT = this.GetRemSize(1.0);
                    break;
            }

            // Any explicit content padding side replaces that side of the density padding, and
            // sides left as NaN fall back to the density value.
            if ((!double.IsNaN(this.Model.ContentPaddingLeft)) || (!double.IsNaN(this.Model.ContentPaddingTop)) || ((!double.IsNaN(this.Model.ContentPaddingRight)) || (!double.IsNaN(this.Model.ContentPaddingBottom))))
            {
                // Example: with Comfortable density, ContentPaddingLeft = 4 and the other sides
                // NaN, the result is left 4 with top 0.375, right 0.75 and bottom 0.375 rem.
                SMALLRECT_PADDING = new Thickness(double.IsNaN(this.Model.ContentPaddingLeft) ? SMALLRECT_PADDING.Left : this.Model.ContentPaddingLeft, double.IsNaN(this.Model.ContentPaddingTop) ? SMALLRECT_PADDING.Top : this.Model.ContentPaddingTop, double.IsNaN(this.Model.ContentPaddingRight) ? SMALLRECT_PADDING.Right : this.Model.ContentPaddingRight, double.IsNaN(this.Model.ContentPaddingBottom) ? SMALLRECT_PADDING.Bottom : this.Model.ContentPaddingBottom);
            }
            // Icon buttons get a fixed square size, no padding, and are centred rather than
            // stretched.
            if (this.Model.DisplayType == ButtonDisplayStyle.Icon)
            {
                this._nativeButton.MinHeight = SMALLICON_MINHEIGHT;
                this._nativeButton.MinWidth = SMALLICON_MINWIDTH;
                this._actualNativeButton.Padding = ZEROSPACE;
                this._nativeButton.Width = SMALLICON_WIDTH;
                this._nativeButton.Height = SMALLICON_HEIGHT;
                this._nativeButton.HorizontalAlignment = HorizontalAlignment.Center;
                this._nativeButton.VerticalAlignment = VerticalAlignment.Center;
            }
            else if (this.Model.DisplayType == ButtonDisplayStyle.Fab)
            {
                // Fab buttons are also fixed and centred, but keep the density-dependent Fab
                // padding.
                this._nativeButton.MinHeight = SMALLFAB_MINHEIGHT;
                this._nativeButton.MinWidth = SMALLFAB_MINWIDTH;
                this._actualNativeButton.Padding = SATURNFAB_PADDING;
                this._nativeButton.Width = SMALLFAB_WIDTH;
                this._nativeButton.Height = SMALLFAB_HEIGHT;
                this._nativeButton.HorizontalAlignment = HorizontalAlignment.Center;
                this._nativeButton.VerticalAlignment = VerticalAlignment.Center;
                this._nativeButton.Clip = null;
            }
            else
            {
                // Rectangular buttons set only minimums and stretch to fill the container.
                this._nativeButton.MinWidth = SMALLRECT_MINWIDTH;
                this._nativeButton.MinHeight = SMALLRECT_MINHEIGHT;
                this._actualNativeButton.Padding = SMALLRECT_PADDING;
                this._nativeButton.HorizontalAlignment = HorizontalAlignment.Stretch;
                this._nativeButton.VerticalAlignment = VerticalAlignment.Stretch;
                this._nativeButton.Clip = null;
            }
            // Applied after the display-type minimums, so an explicit minimum wins for every
            // display type.
            if (!double.IsNaN(this._minWidth))
                this._nativeButton.MinWidth = this._minWidth;
            if (!double.IsNaN(this._minHeight))
                this._nativeButton.MinHeight = this._minHeight;
            // The Icon clip uses the larger of minimum and fixed size on each axis. For example,
            // width 36 with a minimum override of 50 gives a clip 50 wide, rounded by the model's
            // top-left corner radius.
            if (this.Model.DisplayType == ButtonDisplayStyle.Icon)
                this._nativeButton.Clip = new RectangleGeometry(new Rect(0.0, 0.0, this._nativeButton.MinWidth > this._nativeButton.Width ? this._nativeButton.MinWidth : this._nativeButton.Width, this._nativeButton.MinHeight > this._nativeButton.Height ? this._nativeButton.MinHeight : this._nativeButton.Height), this.Model.ActualCornerRadius.TopLeft, this.Model.ActualCornerRadius.TopLeft);
            else
                this._nativeButton.Clip = (Geometry)null;
        }

        /// <summary>
        /// Keeps the presenter's own alignment in step with the button's content alignment, so the
        /// bound content moves as well.
        /// </summary>
        public void UpdateContentAlignment()
        {
            this._actualNativeButton.HorizontalContentAlignment = this.Model.HorizontalContentAlignment;
            this._actualNativeButton.VerticalContentAlignment = this.Model.VerticalContentAlignment;
            this._containerLabelPresenter.HorizontalAlignment = this.Model.HorizontalContentAlignment;
            this._containerLabelPresenter.VerticalAlignment = this.Model.VerticalContentAlignment;
        }

        /// <summary>
        /// Pass double.NaN to drop the override; nothing changes on screen until the next
        /// UpdateSize.
        /// </summary>
        public void UpdateMinWidth(double width)
        {
            this._minWidth = width;
        }

        public void UpdateMinHeight(double height)
        {
            this._minHeight = height;
        }

        public void OnIsDisabledChanged()
        {
            // Same rule as in UpdateNativeButton; it needs the built tree.
            this._actualNativeButton.IsEnabled = !this.Model.IsDisabled;
        }

        public void UpdateNativeButton()
        {
            if (this.Ready())
            {
                this._actualNativeButton.IsEnabled = !this.Model.IsDisabled;
                // ForceCursor makes the button's cursor win over descendants, such as the label
                // that sets an Arrow cursor. With DisablePointer, Cursor is cleared and the
                // default cursor applies.
                this._actualNativeButton.ForceCursor = true;
                this._actualNativeButton.Cursor = !this.Model.DisablePointer ? System.Windows.Input.Cursors.Hand : (System.Windows.Input.Cursor)null;
            }
        }

        /// <summary>
        /// Mouse handlers are attached to the outer Border, while click and focus handlers are
        /// attached to the inner Button.
        /// </summary>
        private void _mouseEnter(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            this.Model.OnMouseEnter();
        }

        private void _mouseLeave(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            this.Model.OnMouseLeave();
        }

        private void _mouseDown(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            this.Model.OnMouseDown();
        }

        private void _mouseUp(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            this.Model.OnMouseUp();
        }

        private void _nativeBlur(object sender, System.Windows.RoutedEventArgs arg1)
        {
            this.Model.OnBlurred();
        }

        private void _nativeFocus(object sender, System.Windows.RoutedEventArgs arg1)
        {
            this.Model.OnFocused();
        }

        private void _nativeClick(object sender, System.Windows.RoutedEventArgs arg1)
        {
            this.Model.OnClicked();
        }

        private bool IsIE()
        {
            return false;
        }

        /// <summary>
        /// The dispatcher is a shared static. The first view to call this sets it from its own
        /// container, later calls leave it unchanged, and Container must already be set.
        /// </summary>
        public void EnsureAnimationFactory()
        {
            if (KeyFrameAnimationFactory.Dispatcher != null)
                return;
            KeyFrameAnimationFactory.Dispatcher = this.Container.Dispatcher;
        }

        /// <summary>
        /// Not idempotent: calling it twice without OnDetachedFromUI adds every handler again, so
        /// each event reaches the model twice. Pair each call with a detach.
        /// </summary>
        public void OnAttachedToUI()
        {
            this._attached = true;
            this._actualNativeButton.Click += this._nativeClick;
            this._actualNativeButton.GotFocus += this._nativeFocus;
            this._actualNativeButton.LostFocus += this._nativeBlur;
            this._nativeButton.MouseEnter += this._mouseEnter;
            this._nativeButton.MouseLeave += this._mouseLeave;
            this._nativeButton.MouseDown += this._mouseDown;
            this._nativeButton.MouseUp += this._mouseUp;
        }

        public void OnDetachedFromUI()
        {
            this._actualNativeButton.Click -= this._nativeClick;
            this._actualNativeButton.GotFocus -= this._nativeFocus;
            this._actualNativeButton.LostFocus -= this._nativeBlur;
            this._nativeButton.MouseEnter -= this._mouseEnter;
            this._nativeButton.MouseLeave -= this._mouseLeave;
            this._nativeButton.MouseDown -= this._mouseDown;
            this._nativeButton.MouseUp -= this._mouseUp;
        }

        public void UpdateRippleColors(Brush rippleColor, Brush hoverColor)
        {
            this._ripple.RippleColor = rippleColor;
            this._ripple.HoverColor = hoverColor;
        }

        public void UpdateShadowElevation(int actualElevation, ElevationMode elevationMode)
        {
        }

        /// <summary>
        /// A null fontInfo is ignored. Each property is applied only when present, and to both the
        /// button and the label, so absent properties keep their earlier values, including the
        /// label's defaults.
        /// </summary>
        public void UpdateTextStyle(FontInfo fontInfo)
        {
            if (fontInfo == null)
                return;
            if (fontInfo.FontFamily != null)
            {
                this._actualNativeButton.FontFamily = fontInfo.FontFamily;
                this._containerLabel.FontFamily = fontInfo.FontFamily;
            }
            if (fontInfo.FontSize.HasValue)
            {
                this._actualNativeButton.FontSize = (double)fontInfo.FontSize.Value;
                this._containerLabel.FontSize = (double)fontInfo.FontSize.Value;
            }
            if (fontInfo.FontStretch.HasValue)
            {
                this._actualNativeButton.FontStretch = fontInfo.FontStretch.Value;
                this._containerLabel.FontStretch = fontInfo.FontStretch.Value;
            }
            if (fontInfo.FontStyle.HasValue)
            {
                this._actualNativeButton.FontStyle = fontInfo.FontStyle.Value;
                this._containerLabel.FontStyle = fontInfo.FontStyle.Value;
            }
            // The weight follows the same present-only rule, written as an early return.
            if (!fontInfo.FontWeight.HasValue)
                return;
            this._actualNativeButton.FontWeight = fontInfo.FontWeight.Value;
            this._containerLabel.FontWeight = fontInfo.FontWeight.Value;
        }

        /// <summary>
        /// The cast throws for content that is not a UIElement. New content is added after the
        /// existing children, which start with the bound presenter.
        /// </summary>
        public void AppendButtonContent(object content)
        {
            this._containerLabelChildren.Children.Add((UIElement)content);
        }

        /// <summary>
        /// This also removes the bound ContentPresenter. UpdateContentAlignment still sets its
        /// alignment, but it is no longer shown.
        /// </summary>
        public void ClearButtonContent()
        {
            this._containerLabelChildren.Children.Clear();
        }

        /// <summary>
        /// Returns the container's origin relative to the root visual as [Y, X], with top first.
        /// </summary>
        public double[] GetTopAndLeft()
        {
            UIElement rootVisual = PlatformProxy.GetRootVisual((DependencyObject)this.Container);
            Point point = this.Container.TransformToVisual((Visual)rootVisual).Transform(new Point(0.0, 0.0));
            return new double[2]
            {
                point.Y,
                point.X
            };
        }

        /// <summary>
        /// Returns [width, height]; both are 0 until the border has been laid out.
        /// </summary>
        public double[] GetSize()
        {
            return new double[2]
            {
                _nativeButton.ActualWidth,
                _nativeButton.ActualHeight
            };
        }

        public object GetButtonContent()
        {
            // Returns the first label child, which is the bound presenter unless the content was
            // cleared or replaced, or null when there are no children.
            return this._containerLabelChildren.Children.Count > 0 ? this._containerLabelChildren.Children[0] : (object)null;
        }
    }
}
