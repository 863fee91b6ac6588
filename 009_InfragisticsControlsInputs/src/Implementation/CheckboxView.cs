/*
 * Builds and drives the WPF visuals for a Checkbox model. A hidden native CheckBox holds the
 * checked, disabled and focus state, beside a horizontal row holding a bordered box with a
 * check-mark path and a circular ripple, then a label bound to the model's external Content.
 * OnContainerProvided builds this tree, hooks events and then calls Model.OnViewReady; passing
 * null instead runs and clears the queued _events actions. Clicks on the native box, or mouse-ups
 * on the box border or label, call Model.Toggle. The model pushes state back through
 * UpdateNativeBox and UpdateCheckShape, and animates the box and mark through the effect
 * factories.
 */
using Infragistics;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Windows.Media.Animation;
using System.ComponentModel;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    class CheckboxView : InputViewBase, ICheckboxView
    {
        public CheckboxView() : base()
        {
        }

        Infragistics.FontInfo _font;

        public Checkbox Model { get; set; }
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

        Grid Container { get; set; }
        bool _attached = true;
        public void OnContainerProvided(object container)
        {
            if (container == null)
            {
                foreach (var ev in _events)
                {
                    ev();
                } 
                _events.Clear();
                return;
            }


            Container = (Grid)container;
            Grid box = Container;

            //create visual <input>, join events to it and hide it.
            CheckBox cb = new CheckBox();
            _nativeBox = cb;
            // A 1x1 size, a -1 margin, an empty clip and no hit testing keep the native box from
            // showing or taking mouse input, while it still raises Click and focus events.
            _nativeBox.Width = 1;
            _nativeBox.Height = 1;
            _nativeBox.Margin = Thickness(-1);
            _nativeBox.BorderThickness = Thickness(0);
            _nativeBox.BorderBrush = new SolidColorBrush(Colors.Transparent);
            _nativeBox.Clip = new RectangleGeometry(new Rect(0, 0, 0, 0));
            _nativeBox.IsHitTestVisible = false;
            // Must follow the assignment above, since it writes straight to _nativeBox.
            UpdateNativeBox();
            box.Children.Add(cb);


            StackPanel checkboxFields = new StackPanel();
            checkboxFields.Orientation = Orientation.Horizontal;
            box.Children.Add(checkboxFields);

            Grid g = new Grid();
            g.Width = GetRemSize(20d / 16d);
            g.Height = GetRemSize(20d / 16d);
            _actualBox = g;
            checkboxFields.Children.Add(g);

            System.Windows.Controls.Label l = new System.Windows.Controls.Label();
            l.Padding = Thickness(0);

            
            // The inner border draws the outline, and the outer _labelBox carries the model's
            // unchecked background. Box exposes _labelBox, Border exposes this inner one, and
            // GetCheckBorderWidth reads its thickness.
            Border lbox = new Border
            {
                Child = l,
                Width = GetRemSize(20d / 16d),
                Height = GetRemSize(20d / 16d),
                MinWidth = GetRemSize(20d / 16d),
                BorderThickness = Thickness(GetRemSize(2d / 16d)),
                BorderBrush = new SolidColorBrush(Color.FromArgb((byte)138, (byte)0, (byte)0, (byte)0)), //rgba(0, 0, 0, 0.54)
                CornerRadius = CornerRadius(2),
            };
            _labelBox = new Border
            {
                Child = lbox,
                Width = GetRemSize(20d / 16d),
                Height = GetRemSize(20d / 16d),
                MinWidth = GetRemSize(20d / 16d),
                CornerRadius = CornerRadius(2),
            };
            NativeUI.SetBackgroundColor(_labelBox, Model.ActualUncheckedBackgroundColor);
            _label = lbox;
            _labelLabel = l;

            _actualBox.Children.Add(_labelBox);

            Viewbox vb = new Viewbox();
            Canvas canvas = new Canvas
            {
                Width = 24,
                Height = 24
            };
            vb.Child = canvas;
            // The mark starts at opacity 0 with a dash offset; CreateCheckMarkEffect targets this
            // path, and UpdateCheckShape replaces its Data.
            Path chkPath = new Path
            {
                Stroke = new SolidColorBrush(Colors.White),
                StrokeStartLineCap = PenLineCap.Square,
                StrokeEndLineCap = PenLineCap.Square,
                StrokeThickness = 3,
                StrokeDashArray = new DoubleCollection(new double[] { 24 }),
                StrokeDashOffset = 24,
                Fill = null,
                Opacity = 0,
            };
            canvas.Children.Add(chkPath);
            chkPath.Data = Geometry.Parse("M4.1,12.7 9,17.6 20.3,6.3");
            _checkShape = vb;
            _check = chkPath;

            l.Content = vb;

            
            var rippleContainer = new Canvas
            {
                HorizontalAlignment = HorizontalAlignment.Stretch,
                VerticalAlignment = VerticalAlignment.Stretch
            };
            var labelAndRipple = new Border();
            // Events come from the box Grid g rather than the larger ripple border, and IsCentered
            // starts each ripple from the middle.
            var rip = new XamRipple
            {
                EventSource = g,//no border
                IsCentered = true,
                IsHoverEnabled = true
            };

            labelAndRipple.Child = rip;
            labelAndRipple.Width = GetRemSize(48d / 16d);
            labelAndRipple.Height = GetRemSize(48d / 16d);
            // The ripple border is larger than the box, so it is shifted up and left by half the
            // difference to center on it. Example: if the sizes resolve to 48 and 20, d is 14 and
            // the border starts at -14,-14.
            var d = (GetRemSize(48d / 16d) - GetRemSize(20d / 16d)) / 2;

            Canvas.SetLeft(labelAndRipple, -d);
            Canvas.SetTop(labelAndRipple, -d);
            labelAndRipple.CornerRadius = CornerRadius(24);
            // The ellipse clip matches the border's size, so ripples and hover show as a circle.
            labelAndRipple.Clip = new EllipseGeometry(new Point(GetRemSize(48d / 16d) / 2d, GetRemSize(48d / 16d) / 2d), GetRemSize(48d / 16d) / 2d, GetRemSize(48d / 16d) / 2d);
            labelAndRipple.ClipToBounds = true;

            _ripple = rip.Implementation;
            rippleContainer.Children.Add(labelAndRipple);
            g.Children.Add(rippleContainer);
           
            //Set style
            ContentControl cc = new ContentControl
            {
                FontFamily = new FontFamily("'Segoe UI', Verdana"),
                FontWeight = (FontWeight)new FontWeightConverter().ConvertFrom("400"),
                FontSize = GetRemSize(1),
                Margin = Thickness(8, 0, 0, 0)
            };
            _containerLabel = cc;

            checkboxFields.Children.Add(cc);
            //pass label from Wrapper
            ContentPresenter cp = new ContentPresenter();
            // The label follows the Content property of the model's external object.
            cp.SetBinding(ContentPresenter.ContentProperty, new Binding { Source = Model.ExternalObject, Path = new PropertyPath("Content") });
            _containerLabel.Content = cp;

            // Handlers are attached and the model is told last, once every field it may use is
            // set.
            OnAttachedToUI();
            Model.OnViewReady();
        }

       
        private void _labelClick(object sender, MouseButtonEventArgs args)
        {
            // Marked handled so the mouse-up stops bubbling to ancestor elements once the toggle
            // has run.
            args.Handled = true;
            Model.Toggle();
        }

        public void UpdateNativeBox()
        {
            // An indeterminate model switches the native box to three-state with IsChecked null;
            // otherwise it is two-state and mirrors Model.IsChecked.
            if (Ready())
            {
                _nativeBox.IsEnabled = !Model.IsDisabled;

                if (Model.IsIndeterminate)
                {
                    _nativeBox.IsThreeState = true;
                    _nativeBox.IsChecked = null;
                }
                else
                {
                    _nativeBox.IsThreeState = false;
                    _nativeBox.IsChecked = Model.IsChecked;
                }
            }
        }

        public Size GetBoxSize()
        {
            // Reads the bordered box's actual size, which stays zero until layout has run.
            return new Size(_label.ActualWidth, _label.ActualHeight);
        }

        public void UpdateCheckShape()
        {
            _check.Data = Geometry.Parse(Model.ActualCheckPath);
        }


        CheckBox _nativeBox;
        Grid _actualBox;
        Border _label;
        Border _labelBox;
        System.Windows.Controls.Label _labelLabel;
        Viewbox _checkShape;
        Path _check;
        Ripple _ripple;
        ContentControl _containerLabel;


        private void _nativeBlur(object sender, RoutedEventArgs args)
        {
            Model.IsFocused = false;
        }
        private void _nativeFocus(object sender, RoutedEventArgs args)
        {
            Model.IsFocused = true;
        }
        private void _nativeClick(object sender, RoutedEventArgs args)
        {
            args.Handled = true;
            Model.Toggle();
        }

        private bool IsIE()
        {
            return false;
        }

        private void _nativeChange(object arg1, RoutedEventArgs args)
        {
            // Checked and Unchecked are only marked handled; the checked state flows from the
            // model through UpdateNativeBox.
            args.Handled = true;
        }

        public void EnsureAnimationFactory()
        {
            // The animation factory's dispatcher is static and shared; only the first container
            // seen sets it, and Container must be set first.
            if (KeyFrameAnimationFactory.Dispatcher == null)
            {
                KeyFrameAnimationFactory.Dispatcher = Container.Dispatcher;
            }
        }
        public AnimationKeyFrameEffect CreateCheckBackgroundEffect(AnimationKeyFrameEffectTiming timing)
        {
            // Animates the outer box that carries the background color.
            return new AnimationKeyFrameEffect(_labelBox,
                   AnimationKeyFrameEffectTargetType.Renderer, null, timing);
        }
        public AnimationKeyFrameEffect CreateCheckMarkEffect(AnimationKeyFrameEffectTiming timing)
        {
            return new AnimationKeyFrameEffect(_check,
                   AnimationKeyFrameEffectTargetType.Renderer, null, timing);
        }
        private void EventProxy_OnMouseEnter(Point point)
        {
            return;
        }

        public object Box
        {
            get
            {
                return _labelBox;
            }
        }

        public object Border
        {
            get
            {
                return _label;
            }
        }

        public Ripple Ripple
        {
            get
            {
                return _ripple;
            }
        }

        public object CheckShape
        {
            get
            {
                return _check;
            }
        }

        public void OnAttachedToUI()
        {
            // The Container mouse-down handler stops mouse-down events from bubbling past the
            // checkbox.
            _attached = true;
            _nativeBox.Checked += _nativeChange;
            _nativeBox.Unchecked += _nativeChange;
            _nativeBox.Click += _nativeClick;
            _nativeBox.LostFocus += _nativeBlur;
            _nativeBox.GotFocus += _nativeFocus;

            Container.MouseDown += Container_MouseDown;

            _label.MouseUp += _labelClick;
            _containerLabel.MouseUp += _labelClick;

        }

        private void Container_MouseDown(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
        }

        public void OnDetachedFromUI()
        {
            // Clears the attached flag, then removes the native-box and label handlers through
            // UnhookEvents.
            _attached = false;
            UnhookEvents();
        }

        public void UnhookEvents()
        {
            _nativeBox.Checked -= _nativeChange;
            _nativeBox.Unchecked -= _nativeChange;
            _nativeBox.Click -= _nativeClick;
            _nativeBox.LostFocus -= _nativeBlur;
            _nativeBox.GotFocus -= _nativeFocus;
            _label.MouseUp -= _labelClick;
            _containerLabel.MouseUp -= _labelClick;
        }

        public void RefreshDefaultValues()
        {
            return;
        }

        public void UpdateRippleColors(Brush rippleColor, Brush hoverColor)
        {
            _ripple.RippleColor = rippleColor;
            _ripple.HoverColor = hoverColor;
        }

        public double GetCheckBorderWidth()
        {
            // Only the top side is read; the border is built with one uniform thickness on every
            // side.
            return _label.BorderThickness.Top;
        }
    }
}
