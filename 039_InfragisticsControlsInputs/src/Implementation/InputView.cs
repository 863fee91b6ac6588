/*
 * Wraps a WPF TextBox for an Input model: OnContainerProvided creates and styles the box, hooks
 * its events and adds it to the supplied Grid. Native text, focus, mouse, key and drag events are
 * forwarded to the model, and the model drives the box back through value, selection, read-only,
 * font, alignment and density setters. SetCurrentValue sets the suppressChangeNotify flag so that
 * text written by the model is not reported back as a user edit. The container Grid is also the
 * target of the shift transform and the label animation effect.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Input;
using System.Windows.Threading;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class InputView : InputViewBase, IInputView
    {
        Infragistics.FontInfo _font;

        public InputView()
        {
            this.IsCompositionInProgress = false;
        }

        public Input Model { get; set; }

        List<Action> _events = new List<Action>();

        #region IViewBase

        public void OnInit()
        {
        }


        public bool Ready()
        {
            return true;
        }

        internal Grid Container { get; set; }

        bool suppressChangeNotify = false;

        TextBox _nativeInput;

        /// <summary>
        /// Clears logical focus within the box's focus scope and also clears keyboard focus, so the
        /// box no longer shows as focused.
        /// </summary>
        public void OnBlur()
        {
            if (_nativeInput != null)
            {
                FocusManager.SetFocusedElement(FocusManager.GetFocusScope(_nativeInput), null);
                Keyboard.ClearFocus();
            }
        }

        Size _prevSize = Size.Empty;
        /// <summary>
        /// The shift position is applied only on the first size report, while the stored size is
        /// still Empty; later size changes only update _prevSize.
        /// </summary>
        public void NotifySizeChanged(Size newSize)
        {
            if (_prevSize.IsEmpty)
            {
                UpdateShiftPosition();
            }
            _prevSize = newSize;
        }

        public void OnFocus(bool preventScroll)
        {
            if (_nativeInput != null)
                _nativeInput.Focus();
        }

        public void OnSelect()
        {
            if (_nativeInput != null)
                _nativeInput.SelectAll();
        }

        public object NativeInput { get { return _nativeInput; } }

        public System.Windows.Shapes.Path Path { get { return null; } }

        public bool UseNativePath { get { return true; } }


        /// <summary>
        /// A null container unhooks the events of any existing box and drops the container. Each
        /// non-null container gets a newly built TextBox.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            if (container == null)
            {
                if (_nativeInput != null)
                    this.UnhookEvents();
                this.Container = null;
                return;
            }
            this.Container = (Grid)container;
            var c = Container;

            _nativeInput = new TextBox();
            _nativeInput.Background = new SolidColorBrush(Colors.Orange);
            _nativeInput.VerticalContentAlignment = SR.UIVerticalAlignment.CENTER;
            _nativeInput.BorderBrush = new SolidColorBrush(Colors.Transparent);
            _nativeInput.Height = GetRemSize(2);
            _nativeInput.Background = new SolidColorBrush(Colors.Transparent);
            NativeUI.SetColor(_nativeInput, Model.ActualTextColor);
            _nativeInput.CaretBrush = Model.ActualTextColor;
            // A top border of .1875 rem paired with bottom padding of the same size.
            _nativeInput.BorderThickness = Thickness(0, GetRemSize(.1875), 0, 0);
            _nativeInput.Padding = Thickness(0, 0, 0, GetRemSize(.1875));
            _nativeInput.FontFamily = new FontFamily("'Segoe UI', Verdana");
            _nativeInput.FontSize = 16;
            _nativeInput.MinHeight = 0;

            // Events are hooked before the box is added to the tree, and the model is told the
            // view is ready only after both steps.
            this.OnAttachedToUI();
            c.Children.Add(_nativeInput);
            this.Model.OnViewReady();
        }


        public void SetReadOnly(bool isReadOnly)
        {
            _nativeInput.IsReadOnly = isReadOnly;
        }

        public void SetDisabled(bool isDisabled)
        {
            _nativeInput.IsReadOnly = isDisabled;
        }

        public bool IsCompositionInProgress { get; set; }


        public void OnTypeChanged()
        {
        }

        public void OnPlaceholderChanged()
        {
        }

        public void UpdateSize()
        {
            // Height and font size in rem for each density; a density not listed here leaves both
            // unchanged.
            switch (Model.ActualDensity)
            {
                case ControlDisplayDensity.MEDIUM:
                    _nativeInput.Height = GetRemSize(2);
                    _nativeInput.FontSize = GetRemSize(1);
                    break;
                case ControlDisplayDensity.COMFORTABLE:
                    _nativeInput.Height = GetRemSize(1.168421);
                    _nativeInput.FontSize = GetRemSize(1);
                    break;
                case ControlDisplayDensity.COMPACT:
                    _nativeInput.Height = GetRemSize(1.45455);
                    _nativeInput.FontSize = GetRemSize(.95455);
                    break;
                case ControlDisplayDensity.COZY:
                    _nativeInput.Height = GetRemSize(1.38844);
                    _nativeInput.FontSize = GetRemSize(.91116);
                    break;
                default:
                    break;
            }
        }


        /// <summary>
        /// For the Border shift type the container moves up by a quarter of its current height, for
        /// example 40 high gives Y = -10; any other type gives no offset. The transform is built
        /// again on every call, so it always reflects the current ActualHeight.
        /// </summary>
        public void UpdateShiftPosition()
        {
            var trans = new TransformGroup();
            trans.Children.Add(new TranslateTransform() { Y = Model.ShiftType == InputShiftType.Border ? this.GetCurrentHeight() * -.25 : 0 });
            trans.Children.Add(new ScaleTransform() { ScaleX = 1, ScaleY = 1 });
            NativeUI.SetTransform(this.Container, trans);
            this.Container.RenderTransformOrigin = new Point(0, 0);

        }
        private double GetCurrentHeight()
        {
            return this.Container.ActualHeight;
        }



        /// <summary>
        /// The Text setter raises TextChanged synchronously, so the flag is still set when
        /// _nativeChanging runs and the model is not notified of its own change.
        /// </summary>
        public void SetCurrentValue(string value)
        {
            suppressChangeNotify = true;
            _nativeInput.Text = value;
            suppressChangeNotify = false;
        }

        private void _nativeBlur(object sender, RoutedEventArgs args)
        {
            Model.OnBlur();
        }

        private void _nativeFocus(object sender, RoutedEventArgs args)
        {
            Model.OnFocus();
        }
        private void _nativeMouseDown(object sender, MouseButtonEventArgs args)
        {
            Model.OnMouseDown(args);
        }
        private void _nativeMouseUp(object sender, MouseButtonEventArgs args)
        {
            Model.OnMouseUp(args);
        }

        /// <summary>
        /// Raised for text typed by the user, so OnChange reports input and is skipped while the
        /// text is being set by SetCurrentValue.
        /// </summary>
        private void _nativeChange(object sender, TextCompositionEventArgs arg1)
        {
            if (suppressChangeNotify)
                return;
            Model.OnChange();
        }

        /// <summary>
        /// Also skipped when the box text already equals the model's Value, so OnChanging fires
        /// only when the two actually differ.
        /// </summary>
        private void _nativeChanging(object sender, TextChangedEventArgs arg1)
        {
            if (suppressChangeNotify) return;
            if (object.Equals(this.Model.Value, _nativeInput.Text)) return;
            Model.OnChanging();
        }

        /// <summary>
        /// Uses PreviewKeyDown, a tunnelling event, so the model sees each key before the TextBox
        /// handles it.
        /// </summary>
        private void _nativeKeyDown(object sender, System.Windows.Input.KeyEventArgs arg1)
        {
            var kea = new KeyEventArgs(arg1);

            Model.OnKeyDown(kea);
        }

        private void _nativeKeyUp(object sender, System.Windows.Input.KeyEventArgs arg1)
        {
            var kea = new KeyEventArgs(arg1);

            Model.OnKeyUp(kea);
        }

        private void _nativeKeyPress(object sender, System.Windows.Input.KeyEventArgs arg1)
        {
        }

        private void _nativePaste(object sender, KeyboardEventArgs arg1)
        {
            Model.OnPaste();
        }

        private void _nativeDragEnter(object sender, DragEventArgs args)
        {
            Model.OnDragEnter();
        }

        private void _nativeDragLeave(object sender, DragEventArgs args)
        {
            Model.OnDragLeave();
        }

        public string GetCurrentValue()
        {
            return _nativeInput.Text;
        }
        public int GetSelectionStart()
        {
            return _nativeInput.SelectionStart;
        }
        /// <summary>
        /// The end is exclusive: a start of 2 with a length of 3 gives 5.
        /// </summary>
        public int GetSelectionEnd()
        {
            return _nativeInput.SelectionStart + _nativeInput.SelectionLength;
        }
        public void SetSelectionStart(int selectionStart)
        {
            _nativeInput.SelectionStart = selectionStart;
        }
        /// <summary>
        /// Derives the length from the current start, so SetSelectionStart must be called first and
        /// selectionEnd must not be below that start: start 2, end 5 gives length 3.
        /// </summary>
        public void SetSelectionEnd(int selectionEnd)
        {
            _nativeInput.SelectionLength = selectionEnd - _nativeInput.SelectionStart;
        }

        public void OnInputIdChanged()
        {
            this.Ready();
        }

        private void _mouseEnter(object sender, MouseEventArgs arg1)
        {

            Model.OnMouseEnter();
        }
        private void _mouseLeave(object sender, MouseEventArgs arg1)
        {
            Model.OnMouseLeave();
        }
        bool _attached = true;

        public void OnAttachedToUI()
        {
            _attached = true;
            this._nativeInput.TextChanged += _nativeChanging;
            // Registered with handledEventsToo set to true because the TextBox marks text input as
            // handled, and a plain subscription would then never be called.
            this._nativeInput.AddHandler(UIElement.TextInputEvent, new TextCompositionEventHandler(_nativeChange), true);
            this._nativeInput.GotFocus += _nativeFocus;
            this._nativeInput.LostFocus += _nativeBlur;
            this._nativeInput.MouseEnter += _mouseEnter;
            this._nativeInput.MouseLeave += _mouseLeave;
            this._nativeInput.PreviewKeyDown += _nativeKeyDown;
            this._nativeInput.PreviewKeyUp += _nativeKeyUp;
            this._nativeInput.DragEnter += _nativeDragEnter;
            this._nativeInput.DragLeave += _nativeDragLeave;
            // Mouse down and up are registered the same way because the TextBox handles these
            // events itself.
            this._nativeInput.AddHandler(UIElement.MouseDownEvent, new MouseButtonEventHandler(_nativeMouseDown), true);
            this._nativeInput.AddHandler(UIElement.MouseUpEvent, new MouseButtonEventHandler(_nativeMouseUp), true);
        }
        public void OnDetachedFromUI()
        {
            _attached = false;
            this.UnhookEvents();
        }
        /// <summary>
        /// Removal with a new delegate instance still matches the registered one, because delegates
        /// compare equal by target and method.
        /// </summary>
        void UnhookEvents()
        {
            this._nativeInput.TextChanged -= _nativeChanging;
            this._nativeInput.RemoveHandler(UIElement.TextInputEvent, new TextCompositionEventHandler(_nativeChange));
            this._nativeInput.GotFocus -= _nativeFocus;
            this._nativeInput.LostFocus -= _nativeBlur;
            this._nativeInput.MouseEnter -= _mouseEnter;
            this._nativeInput.MouseLeave -= _mouseLeave;
            this._nativeInput.PreviewKeyDown -= _nativeKeyDown;
            this._nativeInput.PreviewKeyUp -= _nativeKeyUp;
            this._nativeInput.DragEnter -= _nativeDragEnter;
            this._nativeInput.DragLeave -= _nativeDragLeave;
            this._nativeInput.RemoveHandler(UIElement.MouseDownEvent, new MouseButtonEventHandler(_nativeMouseDown));
            this._nativeInput.RemoveHandler(UIElement.MouseUpEvent, new MouseButtonEventHandler(_nativeMouseUp));
        }
        /// <summary>
        /// Applies only the parts that are set: a null fontInfo changes nothing, and a null family,
        /// an unset value or a NaN font size keeps the box's current setting.
        /// </summary>
        public void UpdateTextStyle(FontInfo fontInfo)
        {
            if (fontInfo != null)
            {
                if (null != fontInfo.FontFamily)
                {
                    _nativeInput.FontFamily = fontInfo.FontFamily;
                }

                if (fontInfo.FontSize.HasValue == true)
                {
                    if (!double.IsNaN(fontInfo.FontSize.Value))
                    {
                        _nativeInput.FontSize = fontInfo.FontSize.Value;
                    }
                }

                if (fontInfo.FontStretch.HasValue == true)
                {
                    _nativeInput.FontStretch = fontInfo.FontStretch.Value;
                }

                if (fontInfo.FontStyle.HasValue == true)
                {
                    _nativeInput.FontStyle = fontInfo.FontStyle.Value;
                }

                if (fontInfo.FontWeight.HasValue == true)
                {
                    _nativeInput.FontWeight = fontInfo.FontWeight.Value;
                }
            }

        }
        public void UpdateInput()
        {
            this._nativeInput.CaretBrush = this.Model.ActualTextColor;
        }

        /// <summary>
        /// Sets the start before the length, so the range is measured from the new start; without a
        /// box this does nothing.
        /// </summary>
        public void SetSelectionRange(int selectionStart, int selectionEnd)
        {
            if (this._nativeInput != null)
            {
                var t = this._nativeInput;
                t.SelectionStart = selectionStart;
                t.SelectionLength = selectionEnd - selectionStart;
            }
        }

        /// <summary>
        /// Sets the shared factory's dispatcher only when it has none, so the first view to call
        /// this decides it; Container must already be set.
        /// </summary>
        public void EnsureAnimationFactory()
        {
            if (Infragistics.KeyFrameAnimationFactory.Dispatcher == null)
            {
                Infragistics.KeyFrameAnimationFactory.Dispatcher =
                this.Container.Dispatcher;
            }
        }

        /// <summary>
        /// The effect targets the whole container Grid, the same element that UpdateShiftPosition
        /// transforms.
        /// </summary>
        public Infragistics.AnimationKeyFrameEffect CreateLabelShownAnimationEffect(Infragistics.AnimationKeyFrameEffectTiming timing)
        {
            return new Infragistics.AnimationKeyFrameEffect(this.Container, Theming.SR.AnimationKeyFrameEffectTargetType.ELEMENT, null, timing);
        }



        /// <summary>
        /// Left, Center and Right map to the matching text alignment; any other value, such as
        /// Stretch, keeps the current alignment.
        /// </summary>
        public void SetTextAlignment(System.Windows.HorizontalAlignment alignment)
        {
            switch (alignment)
            {
                case System.Windows.HorizontalAlignment.Left:
                    _nativeInput.TextAlignment = SR.UITextAlignment.LEFT;
                    break;
                case System.Windows.HorizontalAlignment.Center:
                    _nativeInput.TextAlignment = SR.UITextAlignment.CENTER;
                    break;
                case System.Windows.HorizontalAlignment.Right:
                    _nativeInput.TextAlignment = SR.UITextAlignment.RIGHT;
                    break;
                default:
                    break;
            }
        }

        #endregion

        public void SetSpinnerVisibility(bool visibility)
        {
  
        }
    }
}
