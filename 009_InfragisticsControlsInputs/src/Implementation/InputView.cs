/*
 * Wraps a WPF TextBox as the editable part of an input. When given a Grid, it builds the box,
 * hooks its events and tells the model the view is ready. Native focus, mouse, key, drag and text
 * events are forwarded to the model. A suppress flag keeps writes made through SetCurrentValue
 * from being reported as user changes. Selection is converted between the model's start and end
 * form and the TextBox's start and length form. Density and text style calls restyle the box, and
 * a Border shift type moves the whole container up by a quarter of its height.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics;
using Infragistics.Controls.Inputs.Implementation.Theming;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Primitives.Implementation;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class InputView : InputViewBase, IInputView
    {
        private FontInfo _font;
        public InputView()
        {
            // No text composition is running when the view is created.
            this.IsCompositionInProgress = false;
        }
        public Input Model { get; set; }
        public void OnInit()
        {
        }
        public bool Ready()
        {
            return true;
        }

        internal System.Windows.Controls.Grid Container { get; set; }

        public void OnBlur()
        {
            // Does nothing until a container has been provided.
            if (this._nativeInput != null) {
                // WPF tracks logical focus within a focus scope separately from keyboard focus, so
                // both are cleared to take focus away from the box.
                System.Windows.Input.FocusManager.SetFocusedElement(System.Windows.Input.FocusManager.GetFocusScope(this._nativeInput), null);
                System.Windows.Input.Keyboard.ClearFocus();
            }
        }

        private Size _prevSize = Size.Empty;
        public void NotifySizeChanged(Size newSize)
        {
            // Only the first size report recalculates the shift, because the container's
            // ActualHeight is 0 until then. After a first report of 200x40 the shift is applied; a
            // later report of 200x50 only records the size.
            if (_prevSize.IsEmpty)
            {
                this.UpdateShiftPosition();
            }

            _prevSize = newSize;
        }

        public void OnFocus(bool preventScroll)
        {
            if (this._nativeInput != null) {
                // Does nothing until a container has been provided.
                this._nativeInput.Focus();
            }
        }

        public void OnSelect()
        {
            if (this.   _nativeInput != null) {
                this._nativeInput.SelectAll();
            }
        }
        private TextBox _nativeInput;

        private bool _attached = true;

        public object NativeInput { get {
                return this._nativeInput;
            } }

        public System.Windows.Shapes.Path Path { get {
                return null;
            } }
        

        public bool UseNativePath { get {
                return true;
            } }

        private System.Collections.Generic.List<Action> _events = new System.Collections.Generic.List<Action>();

        /// <summary>
        /// Builds the TextBox and adds it to the given grid. Handlers are hooked before the box is
        /// added so no early event is lost; a null container unhooks events and returns without
        /// building a box.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            // Called with null when the view loses its container. Only event handlers are removed,
            // and the box stays in place.
            if (container == null)
            {
                UnhookEvents();
                return;
            }

            this.Container = (System.Windows.Controls.Grid)container;
            var grid = this.Container;
            TextBox input = new TextBox();
            input.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Orange);
            input.VerticalContentAlignment = System.Windows.VerticalAlignment.Center;
            input.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
            input.Height = this.GetRemSize(2d);
            input.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
            // The text color and the caret color both come from the model. UpdateInput refreshes
            // the caret color later.
            Infragistics.NativeUI.SetColor(input, this.Model.ActualTextColor);
            input.CaretBrush = this.Model.ActualTextColor;
            // The border brush is transparent, so this top border thickness only reserves space
            // above the text, and the bottom padding adds space below it.
            input.BorderThickness = this.Thickness(0d, this.GetRemSize(0.1875d), 0d, 0d);
            input.Padding = this.Thickness(0d, 0d, 0d, this.GetRemSize(0.1875d));
            input.FontFamily = new System.Windows.Media.FontFamily("'Segoe UI', Verdana");
            input.FontSize = 16d;
            input.MinHeight = 0;
            this._nativeInput = input;
            

            this.OnAttachedToUI();

            grid.Children.Add(this._nativeInput);
            // Runs after the box is in the grid, so the model can style or size it right away.
            this.Model.OnViewReady();
        }

        public void SetReadOnly(bool isReadOnly)
        {
            // Precondition: OnContainerProvided has already created the box.
            this._nativeInput.IsReadOnly = isReadOnly;
        }

        public void SetDisabled(bool isDisabled)
        {
            this._nativeInput.IsReadOnly = isDisabled;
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
            // Sets the box height and font size for each density. A density not listed leaves both
            // unchanged.
            switch (Model.ActualDensity) {
                case ControlDisplayDensity.Comfortable:
                    _nativeInput.Height = this.GetRemSize(2d);
                    _nativeInput.FontSize = this.GetRemSize(1d);
                    break;
                case ControlDisplayDensity.Cosy:
                    _nativeInput.Height = this.GetRemSize(1.168421);
                    _nativeInput.FontSize = this.GetRemSize(1d);
                    break;
                case ControlDisplayDensity.Compact:
                    _nativeInput.Height = this.GetRemSize(1.45455);
                    _nativeInput.FontSize = this.GetRemSize(0.95455);
                    break;
                case ControlDisplayDensity.Roomy:
                    _nativeInput.Height = this.GetRemSize(1.38844);
                    _nativeInput.FontSize = this.GetRemSize(0.91116);
                    break;
            }
            
        }

        public void UpdateShiftPosition()
        {
            System.Windows.Media.TransformGroup group = new System.Windows.Media.TransformGroup();
            // With the Border shift type, the container moves up by a quarter of its height: at
            // ActualHeight 40, Y is -10. Other shift types leave it at 0. The scale is currently
            // identity.
            group.Children.Add(new System.Windows.Media.TranslateTransform() { Y = this.Model.ShiftType == InputShiftType.Border ? this.GetCurrentHeight() * -0.25d : 0d  });
            group.Children.Add(new System.Windows.Media.ScaleTransform() { ScaleX = 1d, ScaleY = 1d });
            NativeUI.SetTransform(this.Container, group);
            // The origin is pinned to the top-left corner, so any scale in the group grows from
            // there.
            this.Container.RenderTransformOrigin = new System.Windows.Point(0, 0);
        }
        private double GetCurrentHeight()
        {
            return Container.ActualHeight;
        }

        bool suppressChangeNotify = false;
        public void SetCurrentValue(string value)
        {
            // TextChanged fires while Text is being set, so the flag is already true when
            // _nativeChanging runs. The model is not told about a value it wrote itself.
            suppressChangeNotify = true;
            _nativeInput.Text = value;
            suppressChangeNotify = false;
        }

        private void _nativeBlur(object sender, RoutedEventArgs args) {
            this.Model.OnBlur();
        }

        private void _nativeFocus(object sender, RoutedEventArgs args) {
            this.Model.OnFocus();
        }

        private void _nativeMouseDown(object sender, MouseButtonEventArgs args) { 
            this.Model.OnMouseDown(args);
        }
        private void _nativeMouseUp(object sender, MouseButtonEventArgs args) {
            this.Model.OnMouseUp(args);
        }

        /// <summary>
        /// Registered with handledEventsToo, because the TextBox itself marks TextInput as handled.
        /// This runs after user-typed text and calls the model's OnChange.
        /// </summary>
        private void _nativeChange(object sender, TextCompositionEventArgs arg1)
        {
            if (this.suppressChangeNotify) {
                return;
            }
            this.Model.OnChange();
        }
        private void _nativeChanging(object sender, TextChangedEventArgs arg1) {
            if (this.suppressChangeNotify)
            {
                return;
            }
            // Skips the notification when the text already equals the model's Value. With Value
            // "ab" and text "ab", OnChanging is not called. A null Value is not equal to empty
            // text.
            if (object.Equals(this.Model.Value, this._nativeInput.Text)) {
                return;
            }
            this.Model.OnChanging();
        }

        private void _nativeKeyDown(object sender, System.Windows.Input.KeyEventArgs arg1)
        {
            // The native args are wrapped in the library's key args before they go to the model.
            // The handler is attached to PreviewKeyDown, so the model sees the key before the
            // TextBox acts on it.
            KeyEventArgs args = new KeyEventArgs(arg1);
            this.Model.OnKeyDown(args);
        }

        private void _nativeKeyUp(object sender, System.Windows.Input.KeyEventArgs arg1)
        {
            KeyEventArgs args = new KeyEventArgs(arg1);
            this.Model.OnKeyUp(args);
        }

        private void _nativeKeyPress(object sender, System.Windows.Input.KeyEventArgs arg1)
        {
        }

        private void _nativePaste(object sender, KeyboardEventArgs arg1)
        {
            this.Model.OnPaste();
        }

        private void _nativeDragEnter(object sender, System.Windows.DragEventArgs args)
        {
            this.Model.OnDragEnter();
        }

        private void _nativeDragLeave(object sender, System.Windows.DragEventArgs args)
        {
            this.Model.OnDragLeave();
        }
        /// <summary>
        /// Reads the live text of the box, which can differ from the model's Value while the user
        /// is typing.
        /// </summary>
        public string GetCurrentValue() {
            return this._nativeInput.Text;
        }
        public int GetSelectionStart() {
            return this._nativeInput.SelectionStart;
        }
        public int GetSelectionEnd() {
            // The end is start plus length: with start 3 and length 4, the end is 7.
            return this._nativeInput.SelectionStart + this._nativeInput.SelectionLength;
        }

        public void SetSelectionStart(int selectionStart) {
            this._nativeInput.SelectionStart = selectionStart;
        }
        public void SetSelectionEnd(int selectionEnd) {
            // The length is computed from the current start, so set the start first. With start 3
            // and end 7, the length becomes 4.
            this._nativeInput.SelectionLength = selectionEnd - this._nativeInput.SelectionStart;
        }
        public void OnInputIdChanged()
        {
            this.Ready();
        }
        private void _mouseEnter(object sender, MouseEventArgs arg1)
        {
            this.Model.OnMouseEnter();
        }

        private void _mouseLeave(object sender, MouseEventArgs arg1)
        {
            this.Model.OnMouseLeave();
        }
        public void OnAttachedToUI()
        {
            // Each call adds another set of handlers, so calls must alternate with UnhookEvents or
            // events will be reported more than once.
            this._attached = true;
            this._nativeInput.TextChanged += this._nativeChanging;
            this._nativeInput.AddHandler(UIElement.TextInputEvent, new TextCompositionEventHandler(this._nativeChange), true);
            this._nativeInput.GotFocus += this._nativeFocus;
            this._nativeInput.LostFocus += this._nativeBlur;
            this._nativeInput.MouseEnter += this._mouseEnter;
            this._nativeInput.MouseLeave += this._mouseLeave;
            this._nativeInput.PreviewKeyDown += this._nativeKeyDown;
            this._nativeInput.PreviewKeyUp += this._nativeKeyUp;
            this._nativeInput.DragEnter += this._nativeDragEnter;
            this._nativeInput.DragLeave += this._nativeDragLeave;
            // Mouse down and up use handledEventsToo, because the TextBox handles mouse presses
            // itself for caret placement and they would not reach a normal handler.
            this._nativeInput.AddHandler(UIElement.MouseDownEvent, new MouseButtonEventHandler(this._nativeMouseDown), true);
            this._nativeInput.AddHandler(UIElement.MouseUpEvent, new MouseButtonEventHandler(this._nativeMouseUp), true);          
        }
        public void OnDetachedFromUI()
        {
            this._attached = false;
            UnhookEvents();
        }
        private void UnhookEvents()
        {
            this._nativeInput.TextChanged -= this._nativeChanging;
            // A new delegate for the same target and method compares equal to the one that was
            // registered, so this removes the handler added in OnAttachedToUI.
            this._nativeInput.RemoveHandler(UIElement.TextInputEvent, new TextCompositionEventHandler(this._nativeChange));
            this._nativeInput.GotFocus -= this._nativeFocus;
            this._nativeInput.LostFocus -= this._nativeBlur;
            this._nativeInput.MouseEnter -= this._mouseEnter;
            this._nativeInput.MouseLeave -= this._mouseLeave;
            this._nativeInput.PreviewKeyDown -= this._nativeKeyDown;
            this._nativeInput.PreviewKeyUp -= this._nativeKeyUp;
            this._nativeInput.DragEnter -= this._nativeDragEnter;
            this._nativeInput.DragLeave -= this._nativeDragLeave;
            this._nativeInput.RemoveHandler(UIElement.MouseDownEvent, new MouseButtonEventHandler(this._nativeMouseDown));
            this._nativeInput.RemoveHandler(UIElement.MouseUpEvent, new MouseButtonEventHandler(this._nativeMouseUp));
        }

        public void UpdateTextStyle(FontInfo fontInfo)
        {
            // A null style changes nothing. Within a style, each nullable property is applied only
            // when it has a value.
            if (fontInfo != null)
            {
                this._nativeInput.FontFamily = fontInfo.FontFamily;

                if (fontInfo.FontSize.HasValue)
                {
                    // A NaN font size is skipped, so the box keeps its current size.
                    if (!double.IsNaN(fontInfo.FontSize.Value)) { 
                        this._nativeInput.FontSize = fontInfo.FontSize.Value;
                    }
                }

                if (fontInfo.FontStretch.HasValue)
                {
                    this._nativeInput.FontStretch = fontInfo.FontStretch.Value;
                }

                if (fontInfo.FontStyle.HasValue)
                {
                    this._nativeInput.FontStyle = fontInfo.FontStyle.Value;
                }

                if (fontInfo.FontWeight.HasValue)
                {
                    this._nativeInput.FontWeight = fontInfo.FontWeight.Value;
                }
            }
        }
        public void UpdateInput()
        {
            this._nativeInput.CaretBrush = this.Model.ActualTextColor;
        }

        #region view interface
        public void SetSelectionRange(int selectionStart, int selectionEnd)
        {
            if (this._nativeInput != null)
            {
                // Converts start and end into the TextBox's start and length: a range from 2 to 5
                // becomes start 2 and length 3. Does nothing before the box exists.
                TextBox nativeInput = this._nativeInput; ;
                nativeInput.SelectionStart = selectionStart;
                nativeInput.SelectionLength = selectionEnd - selectionStart;
            }
        }

        public void EnsureAnimationFactory()
        {
            // Same shared static dispatcher as the other views: only the first caller sets it.
            if (Infragistics.KeyFrameAnimationFactory.Dispatcher == null) {
                Infragistics.KeyFrameAnimationFactory.Dispatcher = this.Container.Dispatcher;
            }
        }

        public AnimationKeyFrameEffect CreateLabelShownAnimationEffect(AnimationKeyFrameEffectTiming timing)
        {
            // Fades the whole container, not just the TextBox.
            return new AnimationKeyFrameEffect(this.Container, AnimationKeyFrameEffectTargetType.Opacity, null, timing);
        }

        public void SetTextAlignment(HorizontalAlignment alignment)
        {
            // Stretch and any other value leave the current text alignment unchanged.
            switch (alignment) {
                case HorizontalAlignment.Left:
                    this._nativeInput.TextAlignment = TextAlignment.Left;
                    break;
                case HorizontalAlignment.Center:
                    this._nativeInput.TextAlignment = TextAlignment.Center;
                    break;
                case HorizontalAlignment.Right:
                    this._nativeInput.TextAlignment = TextAlignment.Right;
                    break;
            }
        }
        #endregion view interface

        public void SetSpinnerVisibility(bool visibility)
        {
        }
    }
}
