/*
 * Builds and drives the WPF visuals of a checkbox input inside a Grid supplied by the host. When
 * handed a non-null container, it creates a hidden one-pixel native CheckBox that holds focus and
 * checked state, a bordered box with a stroked check path, a circular ripple overlay, and a label
 * bound to the model's external object. Clicks on the native box, the drawn border or the label
 * all route to Model.Toggle, and focus changes set Model.IsFocused. The model can push state back
 * through UpdateNativeBox, UpdateCheckShape and UpdateRippleColors, and it animates the box and
 * check through the effect factories. OnContainerProvided with a real container must run before
 * any member that touches the created elements.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Windows.Threading;
using Infragistics;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class CheckboxView : InputViewBase, ICheckboxView
    {
        private Infragistics.FontInfo _font;
        private CheckBox _nativeBox;
        private Grid _actualBox;
        private Border _label;
        private Border _labelBox;
        private Label _labelLabel;
        private Viewbox _checkShape;
        private Path _check;
        private Infragistics.Controls.Inputs.Implementation.Ripple _ripple;
        private ContentControl _containerLabel;

        public CheckboxView()
        {
        }

        public Checkbox Model { get; set; }
        public void OnInit()
        {
        }
        /// <summary>
        /// Returns a constant true, so the guard in UpdateNativeBox passes on every call.
        /// </summary>
        public bool Ready()
        {
            return true;
        }

        private Grid Container { get; set; }
        /// <summary>
        /// Queued actions that run, in order, only when OnContainerProvided receives null.
        /// </summary>
        private List<System.Action> _events = new List<System.Action>();
        private bool _attached = true;
        public void OnContainerProvided(object container)
        {
            // A null container is handled as teardown: each queued action runs once, and the list
            // is then cleared so a later null call does not run them again.
            if (container == null)
            {
                foreach (var act in _events)
                {
                    act.Invoke();
                }
                _events.Clear();
            }
            else
            {
                Container = (Grid)container;
                var view = Container;
                // The native box is shrunk to 1x1, given a -1 margin, clipped to an empty
                // rectangle and excluded from hit testing, so it draws nothing and takes no mouse
                // input but can still hold focus and a checked state.
                _nativeBox = new CheckBox();
                _nativeBox.Width = 1;
                _nativeBox.Height = 1;
                _nativeBox.Margin = new Thickness(-1);
                _nativeBox.BorderThickness = new Thickness(0);
                _nativeBox.BorderBrush = new SolidColorBrush(Colors.Transparent);
                _nativeBox.Clip = new RectangleGeometry(new Rect(0, 0, 0, 0));
                _nativeBox.IsHitTestVisible = false;
                // Runs before the native box joins the tree and reads Model, so Model must be
                // assigned before a container is provided.
                UpdateNativeBox();
                view.Children.Add(_nativeBox);
                var inner = new StackPanel { Orientation = System.Windows.Controls.Orientation.Horizontal };
                view.Children.Add(inner);
                var actualBox = new Grid();
                actualBox.Width = GetRemSize(1.25);
                actualBox.Height = GetRemSize(1.25);
                _actualBox = actualBox;
                inner.Children.Add(actualBox);
                var _innerLabel = new Label();
                _innerLabel.Padding = new Thickness(0);
                var _actualLabel = new Border
                {
                    Child = _innerLabel,
                    Width = GetRemSize(1.25),
                    Height = GetRemSize(1.25),
                    MinWidth = GetRemSize(1.25),
                    BorderThickness = new Thickness(GetRemSize(0.125)),
                    BorderBrush = new SolidColorBrush(Color.FromArgb(138, 0, 0, 0)),
                    CornerRadius = new CornerRadius(2)
                };
                // Two nested borders: this outer one carries the background colour and is the
                // target of CreateCheckBackgroundEffect, while the inner _label draws the 0.125rem
                // border in black at alpha 138 of 255.
                _labelBox = new Border
                {
                    Child = _actualLabel,
                    Width = GetRemSize(1.25),
                    Height = GetRemSize(1.25),
                    MinWidth = GetRemSize(1.25),
                    CornerRadius = new CornerRadius(2)
                };
                NativeUI.SetBackgroundColor(_labelBox, Model.ActualUncheckedBackgroundColor);
                _label = _actualLabel;
                _labelLabel = _innerLabel;
                actualBox.Children.Add(_labelBox);
                var _checkShape = new Viewbox();
                // The 24x24 canvas is the coordinate space of the check geometry, and the Viewbox
                // scales it to fit the 1.25rem box.
                var _actualCheck = new Canvas
                {
                    Width = 24,
                    Height = 24
                };
                _checkShape.Child = _actualCheck;
                // The dash offset equals the dash length, so the path begins inside the gap and
                // stays hidden even apart from Opacity 0; moving the offset toward 0 draws the
                // stroke in.
                _check = new Path
                {
                    Stroke = new SolidColorBrush(Colors.White),
                    StrokeStartLineCap = PenLineCap.Square,
                    StrokeEndLineCap = PenLineCap.Square,
                    StrokeThickness = 3,
                    StrokeDashArray = new DoubleCollection() { 24 },
                    StrokeDashOffset = 24,
                    Fill = null,
                    Opacity = 0
                };
                // Starting geometry only; UpdateCheckShape replaces it with Model.ActualCheckPath.
                _check.Data = Geometry
                    .Parse("M4.1,12.7 9,17.6 20.3,6.3");
                _actualCheck.Children.Add(_check);
                this._checkShape = _checkShape;
                _innerLabel.Content = _checkShape;
                var rippleHolder = new Canvas()
                {
                    HorizontalAlignment = HorizontalAlignment.Stretch,
                    VerticalAlignment = VerticalAlignment.Stretch
                };
                var rippleBorder = new Border();
                // The local XamRipple is the control placed in the tree; the field keeps only its
                // Implementation, which the Ripple property and UpdateRippleColors use.
                XamRipple _ripple = new XamRipple();
                rippleBorder.Child = _ripple;
                rippleBorder.Width = GetRemSize(3);
                rippleBorder.Height = GetRemSize(3);
                // Centres the 3rem ripple over the 1.25rem box: if GetRemSize(1) were 16, the
                // sizes are 48 and 20, the offset is (48 - 20) / 2 = 14, and the ripple sits at
                // (-14, -14).
                var rippleOffset = ((GetRemSize(3) - GetRemSize(1.25)) / 2);
                Canvas.SetLeft(rippleBorder, -rippleOffset);
                Canvas.SetTop(rippleBorder, -rippleOffset);
                rippleBorder.CornerRadius = new CornerRadius(24);
                // The elliptical clip, centred with a radius of half the width, keeps the ripple
                // circular, because CornerRadius alone does not clip child content.
                rippleBorder.Clip = new EllipseGeometry(new Point((GetRemSize(3) / 2), (GetRemSize(3) / 2)), (GetRemSize(3) / 2), (GetRemSize(3) / 2));
                rippleBorder.ClipToBounds = true;
                // Uses the box grid as the event source, so pointer activity on the whole box
                // triggers the ripple and hover.
                _ripple.EventSource = actualBox;
                _ripple.IsCentered = true;
                _ripple.IsHoverEnabled = true;
                this._ripple = _ripple.Implementation;
                rippleHolder.Children.Add(rippleBorder);
                actualBox.Children.Add(rippleHolder);
                var containerLabel = new ContentControl();
                containerLabel.FontFamily = new FontFamily("'Segoe UI', Verdana");
                // Turns the string "400" into a FontWeight through the type's registered
                // converter.
                containerLabel.FontWeight = (System.Windows.FontWeight)System.ComponentModel.TypeDescriptor.GetConverter(typeof(System.Windows.FontWeight)).ConvertFrom("400");
                containerLabel.FontSize = GetRemSize(1);
                containerLabel.Margin = new Thickness(8, 0, 0, 0);
                _containerLabel = containerLabel;
                inner.Children.Add(containerLabel);
                var presentor = new ContentPresenter();
                // The label shows the Content property of Model.ExternalObject and follows its
                // changes through the binding.
                presentor.SetBinding(ContentPresenter.ContentProperty, new System.Windows.Data.Binding { Source = Model.ExternalObject, Path = new PropertyPath("Content") });
                containerLabel.Content = presentor;
                // Handlers are hooked only after every element exists, and only then is the model
                // told the view is ready.
                OnAttachedToUI();
                Model.OnViewReady();
            }
        }
        /// <summary>
        /// Marked handled so the mouse-up stops here instead of bubbling to ancestors.
        /// </summary>
        private void _labelClick(object sender, MouseButtonEventArgs args)
        {
            args.Handled = true;
            Model.Toggle();
        }
        public void UpdateNativeBox()
        {
            if (Ready())
            {
                _nativeBox.IsEnabled = !Model.IsDisabled;
                // An indeterminate model is shown as three-state with a null IsChecked; otherwise
                // the native box leaves three-state mode and copies the model's value.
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
        /// <summary>
        /// Uses the actual rendered size, which reads as 0 by 0 until the first layout pass.
        /// </summary>
        public Size GetBoxSize()
        {
            return new Size(_label.ActualWidth, _label.ActualHeight);
        }
        public void UpdateCheckShape()
        {
            _check.Data = Geometry.Parse(Model.ActualCheckPath);
        }
        private void _nativeBlur(object sender, System.Windows.RoutedEventArgs args)
        {
            Model.IsFocused = false;
        }
        private void _nativeFocus(object sender, System.Windows.RoutedEventArgs args)
        {
            Model.IsFocused = true;
        }
        /// <summary>
        /// The native box ignores hit testing, so its Click comes from keyboard activation or code
        /// rather than the mouse.
        /// </summary>
        private void _nativeClick(object sender, System.Windows.RoutedEventArgs args)
        {
            args.Handled = true;
            Model.Toggle();
        }
        private bool IsIE()
        {
            return false;
        }
        /// <summary>
        /// Checked and Unchecked are only marked handled; the visual state is taken from the model
        /// through UpdateNativeBox.
        /// </summary>
        private void _nativeChange(object arg1, System.Windows.RoutedEventArgs args)
        {
            args.Handled = true;
        }
        /// <summary>
        /// Sets the shared factory dispatcher only if none is set yet, and needs Container to
        /// exist.
        /// </summary>
        public void EnsureAnimationFactory()
        {
            if (KeyFrameAnimationFactory.Dispatcher == null)
            {
                KeyFrameAnimationFactory.Dispatcher = Container.Dispatcher;
            }
        }
        /// <summary>
        /// A style-targeted effect on the outer box, for background transitions.
        /// </summary>
        public AnimationKeyFrameEffect CreateCheckBackgroundEffect(AnimationKeyFrameEffectTiming timing)
        {
            return new AnimationKeyFrameEffect(_labelBox, AnimationKeyFrameEffectTargetType.Style, null, timing);
        }
        public AnimationKeyFrameEffect CreateCheckMarkEffect(AnimationKeyFrameEffectTiming timing)
        {
            return new AnimationKeyFrameEffect(_check, AnimationKeyFrameEffectTargetType.Style, null, timing);
        }
        private void EventProxy_OnMouseEnter(Point point)
        {
        }
        public object Box { get { return _labelBox; } }
        public object Border { get { return _label; } }
        public Ripple Ripple { get { return _ripple; } }
        public object CheckShape { get { return _check; } }
        /// <summary>
        /// Each call adds the handlers again, so it is paired with OnDetachedFromUI;
        /// OnContainerProvided already calls it once.
        /// </summary>
        public void OnAttachedToUI()
        {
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

        /// <summary>
        /// Stops mouse-down events from bubbling out of the checkbox container.
        /// </summary>
        private void Container_MouseDown(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
        }

        public void OnDetachedFromUI()
        {
            _attached = false;
            UnhookEvents();
        }
        /// <summary>
        /// Removes exactly the handlers added in OnAttachedToUI.
        /// </summary>
        public void UnhookEvents()
        {
            _nativeBox.Checked -= _nativeChange;
            _nativeBox.Unchecked -= _nativeChange;
            _nativeBox.Click -= _nativeClick;
            _nativeBox.LostFocus -= _nativeBlur;
            _nativeBox.GotFocus -= _nativeFocus;
            Container.MouseDown -= Container_MouseDown;
            _label.MouseUp -= _labelClick;
            _containerLabel.MouseUp -= _labelClick;
        }
        public void RefreshDefaultValues()
        {
        }
        public void UpdateRippleColors(Brush rippleColor, Brush hoverColor)
        {
            _ripple.RippleColor = rippleColor;
            _ripple.HoverColor = hoverColor;
        }
        /// <summary>
        /// All four sides were set to GetRemSize(0.125), so the top edge stands for the border
        /// width.
        /// </summary>
        public double GetCheckBorderWidth()
        {
            return _label.BorderThickness.Top;
        }
    }
}
