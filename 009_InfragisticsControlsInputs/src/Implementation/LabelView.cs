/*
 * Shows an input's caption as a single-line TextBlock wrapped in a Border and a ContentControl
 * inside the given Grid. The Border carries the shift transform: with the Border shift type, the
 * caption rests half the container's height down, and with other types it rests at the top. The
 * text color is set on the ContentControl. Density changes pull the container up with a negative
 * top margin. The first real size report tells the model to rebuild its shift animation and
 * re-places the caption, because the height is 0 until layout has run.
 */
using Infragistics.Controls.Inputs.Implementation.Theming;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Primitives.Implementation;
using Infragistics.Controls.Theming.Implementation;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class LabelView : InputViewBase, ILabelView
    {
        private FontInfo _font;

        private bool _attached = true;
        public LabelView()
        {
        }
        public Label Model { get; set; }
        public void OnInit()
        {
        }
        public bool Ready()
        {
            return true;
        }

        internal System.Windows.Controls.Grid Container { get; set; }

        public Border ContentBorder { get; private set; }

        public object NativeLabel { get {
                return this._nativeLabel;
            } }

        private Size _prevSize = Size.Empty;
        public void NotifySizeChanged(Size newSize)
        {
            if (_prevSize.IsEmpty)
            {
                // The order matters: the animation is marked stale first, the rest position is
                // recomputed from the now-known height, and then the model is told the shifted
                // state may have changed.
                this.Model.DirtyShiftAnimation();
                this.UpdateShiftPosition();
                this.Model.OnIsShiftedChanged();
            }

            _prevSize = newSize;
        }

        public System.Windows.Shapes.Path Path { get {
                return null;
            } }

        public bool UseNativePath { get {
                return true;
            } }

        public void EnsureAnimationFactory()
        {
            if (KeyFrameAnimationFactory.Dispatcher == null) {
                KeyFrameAnimationFactory.Dispatcher = this.Container.Dispatcher;
            }
        }
        
        public AnimationKeyFrameEffect CreateLabelShiftAnimationEffect(AnimationKeyFrameEffectTiming timing)
        {
            // The shift effect targets the Border that carries the transform, and the color effect
            // targets the ContentControl that carries the text color. Both animate opacity.
            return new AnimationKeyFrameEffect(this.ContentBorder, AnimationKeyFrameEffectTargetType.Opacity, null, timing);
        }
        
        public AnimationKeyFrameEffect CreateLabelColorAnimationEffect(AnimationKeyFrameEffectTiming timing)
        {
            return new AnimationKeyFrameEffect(this.Content, AnimationKeyFrameEffectTargetType.Opacity, null, timing);
        }

        private TextBlock _nativeLabel;

        private ContentControl Content { get; set; }
        /// <summary>
        /// Builds the caption inside the given grid. A null container unhooks events and returns
        /// without building anything.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            // Called with null when the view loses its container. Only the mouse handlers are
            // removed.
            if (container == null)
            {
                UnhookEvents();
                return;
            }

            this.Container = (Grid)container;

            ContentBorder = new Border();
            Content = new ContentControl();
            ContentBorder.Child = Content;
            // Nesting is Border, then ContentControl, then Grid, then TextBlock. The shift
            // transform goes on the Border, and the color goes on the ContentControl.
            this.Container.Children.Add(ContentBorder);

            var grid = new Grid();

            Content.Content = grid;
            TextBlock _label = new TextBlock();

            _label.TextWrapping = TextWrapping.NoWrap;
            // Long captions stay on one line and are cut with an ellipsis instead of wrapping.
            _label.TextTrimming = TextTrimming.CharacterEllipsis;
            _label.Height = this.GetRemSize(1.125);

            Infragistics.NativeUI.SetColor(this.Content, this.Model.ActualTextColor);
            _label.FontFamily = new System.Windows.Media.FontFamily("'Segoe UI', Verdana");
            _label.FontSize = 16d;

            this._nativeLabel = _label; 
            grid.Children.Add(this._nativeLabel);
            // UpdateLabel and UpdateShiftPosition both need the TextBlock, so they run after it is
            // added. OnViewReady runs last. Mouse handlers are hooked by OnAttachedToUI, not here.
            this.Model.UpdateLabel();
            this.UpdateShiftPosition();
            this.Model.OnViewReady();
        }

        public FontInfo GetDefaultTextStyle()
        {
            // Returns a new object on each call, so a caller can change it without affecting other
            // callers.
            return new FontInfo() { FontFamily = new System.Windows.Media.FontFamily("Verdana"), FontSize = 13 };
        }

        public double GetRestPosition() {
            switch (this.Model.ShiftType) {
                case InputShiftType.OutlineBorder:
                default:
                    return 0d;
                case InputShiftType.Border:
                    // At an ActualHeight of 40, the caption rests 20 down. Before layout, the
                    // height is 0, so the caption rests at the top.
                    return this.GetCurrentHeight() * 0.5d;
            }
        }
        public void UpdateShiftPosition()
        {
            System.Windows.Media.TransformGroup group = new System.Windows.Media.TransformGroup();
            group.Children.Add(new System.Windows.Media.TranslateTransform() { Y = this.GetRestPosition() });
            group.Children.Add(new System.Windows.Media.ScaleTransform() { ScaleX = 1d, ScaleY = 1d });
            Infragistics.NativeUI.SetTransform(this.ContentBorder, group);
            // The caption height is reset here, so each shift update restores the fixed text line
            // height.
            this._nativeLabel.Height = this.GetRemSize(1.125d);
            this.ContentBorder.RenderTransformOrigin = new System.Windows.Point(0, 0);
        }
        public void UpdateSize()
        {
            switch (this.Model.ActualDensity) {
                case ControlDisplayDensity.Comfortable:
                    // A density not listed leaves the margin unchanged. The other densities use
                    // growing negative top margins to pull the caption up.
                    this.Container.Margin = this.Thickness(0d, 0d, 0d, 0d);
                    break;
                case ControlDisplayDensity.Cosy:
                    this.Container.Margin = this.Thickness(0d, this.GetRemSize(-0.125), 0d, 0d);
                    break;
                case ControlDisplayDensity.Compact:
                    this.Container.Margin = this.Thickness(0d, this.GetRemSize(-0.25), 0d, 0d);
                    break;
                case ControlDisplayDensity.Roomy:
                    this.Container.Margin = this.Thickness(0d, this.GetRemSize(-0.5d), 0d, 0d);
                    break;
            }
        }
        public void UpdateLabelText()
        {
            // A null model text shows as empty.
            this._nativeLabel.Text = this.Model.Text != null ? this.Model.Text : "";
        }
        public void OnDisplayChanged()
        {
        }

        public double GetCurrentHeight() {
            return Container.ActualHeight;
        }

        private void _mouseEnter(object sender, System.Windows.Input.MouseEventArgs args)
        {
            this.Model.OnMouseEnter();
        }

        private void _mouseLeave(object sender, System.Windows.Input.MouseEventArgs args)
        {
            this.Model.OnMouseLeave();
        }
        public void OnAttachedToUI()
        {
            this._attached = true;
            // Hooked on the container, so hovering anywhere over the caption area reaches the
            // model. The hook is not guarded, so each call adds another pair of handlers.
            Container.MouseEnter += this._mouseEnter;
            Container.MouseLeave += this._mouseLeave;
        }

        public void OnDetachedFromUI()
        {
            this._attached = false;
            UnhookEvents();

        }
        
        private void UnhookEvents()
        {
            Container.MouseEnter -= this._mouseEnter;
            Container.MouseLeave -= this._mouseLeave;
        }

        public void UpdateTextStyle(FontInfo fontInfo)
        {
            // A null style changes nothing. Each property is applied only when set, and a null
            // font family keeps the current one.
            if (fontInfo != null)
            {
                if (fontInfo.FontFamily != null)
                {
                    this._nativeLabel.FontFamily = fontInfo.FontFamily;
                }

                if (fontInfo.FontSize.HasValue)
                {
                    this._nativeLabel.FontSize = fontInfo.FontSize.Value;
                }

                if (fontInfo.FontStretch.HasValue)
                {
                    this._nativeLabel.FontStretch = fontInfo.FontStretch.Value;
                }

                if (fontInfo.FontStyle.HasValue)
                {
                    this._nativeLabel.FontStyle = fontInfo.FontStyle.Value;
                }

                if (fontInfo.FontWeight.HasValue)
                {
                    this._nativeLabel.FontWeight = fontInfo.FontWeight.Value;
                }
            }
        }

        public void UpdateLabelColor(Brush actualTextColor)
        {
            // Applied to the same ContentControl as in OnContainerProvided, so the color reaches
            // the caption the same way both times.
            Infragistics.NativeUI.SetColor(this.Content, actualTextColor);
        }

        public void OnIsShiftedChanged()
        {
        }
    }
}
