/*
 * Builds and drives the WPF visuals for a Button model: an outer Border hosting a transparent
 * native Button, whose content is a Grid with a ripple layer and a label whose presenter is bound
 * to the model's external Content. OnContainerProvided builds this tree once a Grid container
 * arrives, sizes it, hooks input events and then calls Model.OnViewReady. Passing null instead
 * runs and clears the queued _events actions and drops the size handler. Afterwards the model
 * pushes state through the Update* methods, and native mouse, focus and click events are forwarded
 * to matching Model.On* callbacks.
 */
using Infragistics;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;
using Infragistics.Controls.Interactions.Implementation;
using System.Windows.Input;
using System.ComponentModel;
using System.Windows.Data;
using System.Windows.Media.Animation;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    class ButtonView : InputViewBase, IButtonView
    {
        public ButtonView() : base()
        {
        }

        Infragistics.FontInfo _font;

        public Button Model { get; set; }
        public void OnInit()
        {

        }


        public bool Ready()
        {
            return true;
        }


        /// <summary>
        /// Actions run in order and then cleared when OnContainerProvided receives a null
        /// container.
        /// </summary>
        List<Action> _events = new List<Action>();

        /// <summary>
        /// Grid passed to OnContainerProvided; the button tree is added to it, and
        /// EnsureAnimationFactory and GetTopAndLeft read it, so both need it set first.
        /// </summary>
        internal Grid Container { get; set; }
        bool _attached = true;

        /// <summary>
        /// The outer Border carries background, corner radius, size and clip, while the WPF Button
        /// inside it (_actualNativeButton) takes clicks, focus, padding, fonts and the cursor.
        /// </summary>
        Border _nativeButton;
        System.Windows.Controls.Button _actualNativeButton;
        Ripple _ripple;
        ContentControl _containerLabel;
        Grid _containerLabelChildren;

        object _childContentComponent;
        ContentControl _subContentContainer;

        public object Button { get { return _nativeButton; } }
        public object Label { get { return _containerLabel; } }
        ContentPresenter _containerLabelPresenter;

        /// <summary>
        /// NaN means no override; UpdateMinWidth and UpdateMinHeight store values here, and
        /// UpdateSize lays them over the density minimums.
        /// </summary>
        double _minWidth = double.NaN;
        double _minHeight = double.NaN;


        public void OnContainerProvided(object container)
        {
            // A null container tears down: queued actions run, the list empties, and the border's
            // size handler is removed if a tree was built.
            if (container == null)
            {
                foreach (var ev in _events)
                {
                    ev();
                } 

                _events.Clear();

                if (_nativeButton != null)
                {
                    _nativeButton.SizeChanged -= NativeButton_SizeChanged;
                }

                return;
            }


            Container = (Grid)container;
            Grid labelBox = Container;

            var back = new Border
            {
            };

            // Hooked on the outer Border so the ripple clip is rebuilt each time the border is
            // laid out at a new size.
            back.SizeChanged += NativeButton_SizeChanged;

            var backInner = new System.Windows.Controls.Button
            {
                Margin = Thickness(0),
                HorizontalAlignment = HorizontalAlignment.Stretch,
                VerticalAlignment = VerticalAlignment.Stretch,
                HorizontalContentAlignment = HorizontalAlignment.Stretch,
                VerticalContentAlignment = VerticalAlignment.Stretch,
                Foreground = new SolidColorBrush(Colors.Black)

            };

            _actualNativeButton = backInner;
            // A transparent native background and border with no focus visual leave the visible
            // look to the outer Border, whose background and corners come from the model.
            _actualNativeButton.Background = new SolidColorBrush(Colors.Transparent);
            _actualNativeButton.BorderBrush = new SolidColorBrush(Colors.Transparent);
            _actualNativeButton.FocusVisualStyle = null;
            _nativeButton = back;

            back.Child = backInner;

            // Must come after both fields are assigned: UpdateSize returns at once while
            // _nativeButton is null, and it also writes _actualNativeButton.Padding.
            UpdateSize();
            
            _nativeButton.BorderBrush = new SolidColorBrush(Colors.Transparent);
            _nativeButton.BorderThickness = Thickness(0);
            _nativeButton.Background = Model.ActualBackgroundColor;
            _nativeButton.CornerRadius = Model.ActualCornerRadius;
            UpdateNativeButton();

            // Event handlers are attached before the border joins the container, and
            // OnDetachedFromUI removes the same set.
            OnAttachedToUI();

            labelBox.Children.Add(_nativeButton);
            labelBox.ClipToBounds = true;

            //Render displayable content
            Grid gr = new Grid
            {
                HorizontalAlignment = HorizontalAlignment.Stretch,
                VerticalAlignment = VerticalAlignment.Stretch
            };

            var rip = new XamRipple
            {
                EventSource = backInner,
                IsCentered = false,
                IsHoverEnabled = true
            };
            // Only the Ripple implementation is kept, for later color, disable and clip updates;
            // the XamRipple wrapper is what sits in the Grid, with backInner as its event source.
            _ripple = rip.Implementation;
            gr.Children.Add(rip);
            _actualNativeButton.Content = gr;

            //Set style
            ContentControl cc = new ContentControl
            {
                FontFamily = new FontFamily("'Segoe UI', Verdana"),
                FontWeight = (FontWeight)new FontWeightConverter().ConvertFrom("400"),
                FontSize = GetRemSize(14d / 16d),
                Cursor = Cursors.Arrow
            };
            _containerLabel = cc;
            _containerLabelChildren = new Grid();
            _containerLabel.Content = _containerLabelChildren;

            gr.Children.Add(cc);
            _subContentContainer = cc;

            ContentPresenter cp = new ContentPresenter()
            {
                HorizontalAlignment = HorizontalAlignment.Center,
                VerticalAlignment = VerticalAlignment.Center
            };
            // The presenter follows the Content property of the model's external object, so
            // content set there appears centered inside the button until UpdateContentAlignment
            // changes the alignment.
            cp.SetBinding(ContentPresenter.ContentProperty, new Binding { Path = new PropertyPath("Content"), Source = Model.ExternalObject });
            _containerLabelChildren.Children.Add(cp);
            _containerLabelPresenter = cp;

            // Called last so the model finds every part built; methods such as
            // AppendButtonContent, UpdateRippleColors and UpdateContentAlignment dereference these
            // fields.
            Model.OnViewReady();

        }

        /// <summary>
        /// Clips the ripple to the button's rounded shape, shrinking it inside the border when the
        /// model has a border width. Example: a new size of 100x40, a top-left corner radius of 4
        /// and ActualBorderWidth 2 give width 96, height 36 and radius 3. The origin is shifted up
        /// and left by the native padding because the ripple sits inside the padded content area.
        /// </summary>
        private void NativeButton_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            double cornerRadius = _nativeButton.CornerRadius.TopLeft;
            double x = -_actualNativeButton.Padding.Left;
            double y = -_actualNativeButton.Padding.Top;
            double width = e.NewSize.Width;
            double height = e.NewSize.Height;

            if (!Double.IsNaN(Model.ActualBorderWidth))
            {
                cornerRadius = _nativeButton.CornerRadius.TopLeft - Model.ActualBorderWidth * 0.5;
                width = e.NewSize.Width - Model.ActualBorderWidth * 2;
                height = e.NewSize.Height - Model.ActualBorderWidth * 2;
            }

            _ripple.ExternalObject.Clip = new RectangleGeometry(new Rect(x, y, width, height), cornerRadius, cornerRadius);
            
        }

        public void OnDisableRippleChanged()
        {
            // Mirrors the model flag onto the ripple so pressing no longer spawns ripples when
            // disabled.
            _ripple.IsDisabled = Model.ActualDisableRipple;
        }
        /// <summary>
        /// The values declared first are the defaults, used when the density matches no case below.
        /// Each density case overrides only the values it sets. Minimal is the only density
        /// that also shrinks icon buttons.
        /// </summary>
        public void UpdateSize()
        {
            if (_nativeButton == null)
            {
                return;
            }
            double SMALLICON_MINWIDTH = GetRemSize(36d / 16d);
            double SMALLICON_MINHEIGHT = GetRemSize(36d / 16d);
            double SMALLICON_WIDTH = GetRemSize(36d / 16d);
            double SMALLICON_HEIGHT = GetRemSize(36d / 16d);
            double SMALLFAB_MINHEIGHT = GetRemSize(56d / 16d);
            double SMALLFAB_MINWIDTH = GetRemSize(56d / 16d);
            double SMALLFAB_HEIGHT = GetRemSize(56d / 16d);
            double SMALLFAB_WIDTH = GetRemSize(56d / 16d);
            double SMALLRECT_MINWIDTH = GetRemSize(88d / 16d);
            double SMALLRECT_MINHEIGHT = GetRemSize(36d / 16d);
            // Icon buttons get zero padding and fabs a uniform padding; every other display type
            // uses SMALLRECT_PADDING.
            Thickness ZEROSPACE = Thickness(0);
            Thickness SATURNFAB_PADDING = Thickness(GetRemSize(15d / 16d));
            Thickness SMALLRECT_PADDING = Thickness(GetRemSize(16d / 16d), GetRemSize(9d / 16d), GetRemSize(16d / 16d), GetRemSize(9d / 16d));

            switch (Model.ActualDensity)
            {
                case ControlDisplayDensity.Compact:
                    SMALLRECT_PADDING = Thickness(GetRemSize(12d / 16d), GetRemSize(6d / 16d), GetRemSize(12d / 16d), GetRemSize(6d / 16d));
                    SMALLRECT_MINHEIGHT = GetRemSize(30d / 16d);
                    SMALLFAB_MINHEIGHT = GetRemSize(48d / 16d);
                    SMALLFAB_MINWIDTH = GetRemSize(48d / 16d);
                    SMALLFAB_HEIGHT = GetRemSize(48d / 16d);
                    SMALLFAB_WIDTH = GetRemSize(48d / 16d);
                    SATURNFAB_PADDING = Thickness(GetRemSize(11d / 16d));
                    break;
                case ControlDisplayDensity.Cosy:
                    SMALLRECT_PADDING = Thickness(GetRemSize(16d / 16d), GetRemSize(3d / 16d), GetRemSize(16d / 16d), GetRemSize(3d / 16d));
                    SMALLRECT_MINHEIGHT = GetRemSize(24d / 16d);
                    SMALLFAB_MINHEIGHT = GetRemSize(40d / 16d);
                    SMALLFAB_MINWIDTH = GetRemSize(40d / 16d);
                    SMALLFAB_HEIGHT = GetRemSize(40d / 16d);
                    SMALLFAB_WIDTH = GetRemSize(40d / 16d);
                    SATURNFAB_PADDING = Thickness(GetRemSize(7d / 16d));
                    break;
                case ControlDisplayDensity.Minimal:
                    SMALLRECT_PADDING = Thickness(GetRemSize(8d / 16d), GetRemSize(1.5d / 16d), GetRemSize(8d / 16d), GetRemSize(1.5d / 16d));
                    SMALLRECT_MINHEIGHT = GetRemSize(8d / 16d);
                    SMALLFAB_MINHEIGHT = GetRemSize(24d / 16d);
                    SMALLFAB_MINWIDTH = GetRemSize(24d / 16d);
                    SMALLFAB_HEIGHT = GetRemSize(24d / 16d);
                    SMALLFAB_WIDTH = GetRemSize(24d / 16d);
                    SATURNFAB_PADDING = Thickness(GetRemSize(3.5d / 16d));

                    SMALLICON_MINWIDTH = GetRemSize(16d / 16d);
                    SMALLICON_MINHEIGHT = GetRemSize(16d / 16d);
                    SMALLICON_WIDTH = GetRemSize(16d / 16d);
                    SMALLICON_HEIGHT = GetRemSize(16d / 16d);
                    break;
            }

            // If any one content padding side is set, it replaces that side of the density
            // padding, and sides left as NaN keep the density value.
            if (!double.IsNaN(Model.ContentPaddingLeft) ||
                !double.IsNaN(Model.ContentPaddingTop) ||
                !double.IsNaN(Model.ContentPaddingRight) ||
                !double.IsNaN(Model.ContentPaddingBottom))
            {
                SMALLRECT_PADDING = new Thickness(double.IsNaN(Model.ContentPaddingLeft) ? SMALLRECT_PADDING.Left : Model.ContentPaddingLeft, double.IsNaN(Model.ContentPaddingTop) ? SMALLRECT_PADDING.Top : Model.ContentPaddingTop, double.IsNaN(Model.ContentPaddingRight) ? SMALLRECT_PADDING.Right : Model.ContentPaddingRight, double.IsNaN(Model.ContentPaddingBottom) ? SMALLRECT_PADDING.Bottom : Model.ContentPaddingBottom);
            }

            // Icon and Fab get a fixed Width and Height and are centered; every other display type
            // stretches and is bounded only by minimums.
            if (Model.DisplayType == ButtonDisplayStyle.Icon)
            {
                _nativeButton.MinHeight = SMALLICON_MINHEIGHT;
                _nativeButton.MinWidth = SMALLICON_MINWIDTH;
                _actualNativeButton.Padding = ZEROSPACE;
                _nativeButton.Width = SMALLICON_WIDTH;
                _nativeButton.Height = SMALLICON_HEIGHT;
                _nativeButton.HorizontalAlignment = HorizontalAlignment.Center;
                _nativeButton.VerticalAlignment = VerticalAlignment.Center;
            }
            else if (Model.DisplayType == ButtonDisplayStyle.Fab)
            {
                _nativeButton.MinHeight = SMALLFAB_MINHEIGHT;
                _nativeButton.MinWidth = SMALLFAB_MINWIDTH;
                _actualNativeButton.Padding = SATURNFAB_PADDING;
                _nativeButton.Width = SMALLFAB_WIDTH;
                _nativeButton.Height = SMALLFAB_HEIGHT;
                _nativeButton.HorizontalAlignment = HorizontalAlignment.Center;
                _nativeButton.VerticalAlignment = VerticalAlignment.Center;
                _nativeButton.Clip = null;   //clip is set when border radius as well

            }
            else
            {
                _nativeButton.MinWidth = SMALLRECT_MINWIDTH;
                _nativeButton.MinHeight = SMALLRECT_MINHEIGHT;
                _actualNativeButton.Padding = SMALLRECT_PADDING;
                _nativeButton.HorizontalAlignment = HorizontalAlignment.Stretch;
                _nativeButton.VerticalAlignment = VerticalAlignment.Stretch;
                _nativeButton.Clip = null; //clip is set when border radius as well
            }

            //propagate for width and height
            if (!Double.IsNaN(_minWidth))
            {
                _nativeButton.MinWidth = _minWidth; 
            }
            if (!Double.IsNaN(_minHeight))
            {
                _nativeButton.MinHeight = _minHeight;
            }
            if (Model.DisplayType == ButtonDisplayStyle.Icon)
            {
                // The clip rectangle takes the larger of minimum and fixed size on each axis.
                // Example: an icon Width of 36 with a stored minimum of 50 gives a 50-wide clip,
                // rounded by the model's top-left corner radius.
                _nativeButton.Clip = new RectangleGeometry(new Rect(0, 0, _nativeButton.MinWidth > _nativeButton.Width ? _nativeButton.MinWidth : _nativeButton.Width, _nativeButton.MinHeight > _nativeButton.Height ? _nativeButton.MinHeight : _nativeButton.Height), Model.ActualCornerRadius.TopLeft, Model.ActualCornerRadius.TopLeft);
            }
            else
            {
                _nativeButton.Clip = null;
            }
        }

        /// <summary>
        /// Applies the model's content alignment both to the native button's content and to the
        /// label presenter, so the label moves within the full padded area.
        /// </summary>
        public void UpdateContentAlignment()
        {
            _actualNativeButton.HorizontalContentAlignment = Model.HorizontalContentAlignment;
            _actualNativeButton.VerticalContentAlignment = Model.VerticalContentAlignment;

            _containerLabelPresenter.HorizontalAlignment = Model.HorizontalContentAlignment;
            _containerLabelPresenter.VerticalAlignment = Model.VerticalContentAlignment;
        }

        /// <summary>
        /// Only stores the value; nothing changes on screen until the next UpdateSize call.
        /// </summary>
        public void UpdateMinWidth(double width)
        {
            _minWidth = width;
        }

        public void UpdateMinHeight(double height)
        {
            _minHeight = height;
        }
        public void OnIsDisabledChanged()
        {
			_actualNativeButton.IsEnabled = !Model.IsDisabled;
        }
        /// <summary>
        /// Unlike OnIsDisabledChanged, this also sets the cursor. With ForceCursor on, the hand
        /// cursor wins over the label's Arrow cursor; with DisablePointer the cursor is cleared to
        /// null.
        /// </summary>
        public void UpdateNativeButton()
        {
            if (Ready())
            {
                _actualNativeButton.IsEnabled = !Model.IsDisabled;
                _actualNativeButton.ForceCursor = true;
				_actualNativeButton.Cursor = !Model.DisablePointer ? Cursors.Hand : null;
            }
        }

        /// <summary>
        /// Mouse handlers are hooked on the outer Border, while click and focus handlers are hooked
        /// on the inner native Button.
        /// </summary>
        private void _mouseEnter(object sender, MouseEventArgs arg1)
        {
            Model.OnMouseEnter();
        }
        private void _mouseLeave(object sender, MouseEventArgs arg1)
        {
            Model.OnMouseLeave();
        }

        private void _mouseDown(object sender, MouseEventArgs arg1)
        {
            Model.OnMouseDown();
        }

        private void _mouseUp(object sender, MouseEventArgs arg1)
        {
            Model.OnMouseUp();
        }

        private void _nativeBlur(object sender, RoutedEventArgs arg1)
        {
            Model.OnBlurred();
        }
        private void _nativeFocus(object sender, RoutedEventArgs arg1)
        {
            Model.OnFocused();
        }
        private void _nativeClick(object sender, RoutedEventArgs arg1)
        {
            Model.OnClicked();
        }

        private bool IsIE()
        {
            return false;
        }


        /// <summary>
        /// The animation factory's dispatcher is static and shared; only the first container seen
        /// sets it, and later calls leave it unchanged.
        /// </summary>
        public void EnsureAnimationFactory()
        {
            if (KeyFrameAnimationFactory.Dispatcher == null)
            {
                KeyFrameAnimationFactory.Dispatcher = Container.Dispatcher;
            }
        }

        public void OnAttachedToUI()
        {
            _attached = true;

            _actualNativeButton.Click += _nativeClick;
            _actualNativeButton.GotFocus += _nativeFocus;
            _actualNativeButton.LostFocus += _nativeBlur;
            _nativeButton.MouseEnter += _mouseEnter;
            _nativeButton.MouseLeave += _mouseLeave;
            _nativeButton.MouseDown += _mouseDown;
            _nativeButton.MouseUp += _mouseUp;
        }

        public void OnDetachedFromUI()
        {
            _actualNativeButton.Click -= _nativeClick;
            _actualNativeButton.GotFocus -= _nativeFocus;
            _actualNativeButton.LostFocus -= _nativeBlur;
            _nativeButton.MouseEnter -= _mouseEnter;
            _nativeButton.MouseLeave -= _mouseLeave;
            _nativeButton.MouseDown -= _mouseDown;
            _nativeButton.MouseUp -= _mouseUp;
        }

        /// <summary>
        /// Both brushes go straight to the ripple; the model decides their values.
        /// </summary>
        public void UpdateRippleColors(Brush rippleColor, Brush hoverColor)
        {
            _ripple.RippleColor = rippleColor;
            _ripple.HoverColor = hoverColor;
        }

        public void UpdateShadowElevation(int actualElevation, ElevationMode elevationMode)
        {
            return;
        }
        public void UpdateTextStyle(FontInfo fontInfo)
        {
            // A null FontInfo is ignored, and each property left unset keeps the current value.
            // Each set value is written to both the native button and the label, so the two stay
            // in step.
            if (fontInfo != null)
            {
                if (fontInfo.FontFamily != null)
                {
                    _actualNativeButton.FontFamily = fontInfo.FontFamily;
                    _containerLabel.FontFamily = fontInfo.FontFamily;
                }

                if (fontInfo.FontSize.HasValue)
                {
                    _actualNativeButton.FontSize = fontInfo.FontSize.Value;
                    _containerLabel.FontSize = fontInfo.FontSize.Value;
                }
                if (fontInfo.FontStretch.HasValue)
                {
                    _actualNativeButton.FontStretch = fontInfo.FontStretch.Value;
                    _containerLabel.FontStretch = fontInfo.FontStretch.Value;
                }
                if (fontInfo.FontStyle.HasValue)
                {
                    _actualNativeButton.FontStyle = fontInfo.FontStyle.Value;
                    _containerLabel.FontStyle = fontInfo.FontStyle.Value;
                }
                if (fontInfo.FontWeight.HasValue)
                {
                    _actualNativeButton.FontWeight = fontInfo.FontWeight.Value;
                    _containerLabel.FontWeight = fontInfo.FontWeight.Value;
                }
            }
        }

        public void AppendButtonContent(object content)
        {
            // The cast throws InvalidCastException for content that is not a UIElement; items are
            // stacked in the label Grid after the bound presenter.
            _containerLabelChildren.Children.Add((UIElement)content);
        }

        public void ClearButtonContent()
        {
            // Clearing removes every child of the label Grid, including the presenter bound to the
            // model's Content.
            _containerLabelChildren.Children.Clear();
        }

        public double[] GetTopAndLeft()
        {
            // Transforms the container's origin into the root visual's coordinates; the array is
            // ordered top then left, that is, Y before X.
            UIElement page = PlatformProxy.GetRootVisual(Container);
            var point  = Container.TransformToVisual(page).Transform(new Point(0, 0));

            return new double[] { point.Y, point.X }; 
        }

        public double[] GetSize()
        {
            // Uses the outer Border's actual layout size, which stays zero until a layout pass has
            // run.
            return new double[] {_nativeButton.ActualWidth, _nativeButton.ActualHeight}; 
        }

        public object GetButtonContent()
        {
            // Only the first child is returned; with no children the result is null.
            if(_containerLabelChildren.Children.Count > 0)
            {
                return _containerLabelChildren.Children[0];
            }

            return null; 
        }
    }
}
