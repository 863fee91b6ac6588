/*
 * Lays out an input group in WPF. Given a Grid, it builds a border box, a main box that holds a
 * three-column inner grid, and a bottom underline with a hidden ripple, and then tells the model
 * the view is ready. Items from the model are placed by kind: prefixes go into a horizontal stack
 * in the left column, suffixes into one in the right column, and everything else into the middle
 * column, each at its index among items of the same kind. Focus entering or leaving the main box
 * is forwarded to the model through a flag-guarded hook that is added at most once.
 * OnContainerProvided must run before AttachInput, UpdateSize or the animation methods, because
 * they all use the elements it creates.
 */
using Infragistics.Controls.Inputs.Implementation.Theming;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Primitives.Implementation;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class InputGroupView : InputViewBase, IInputGroupView
    {
        private FontInfo _font;

        public InputGroupView()
        {
        }
        public InputGroup Model { get; set; }
        public void OnInit()
        {
        }
        public bool Ready()
        {
            return true;
        }
        private System.Windows.Controls.Grid Container { get; set; }
        private System.Windows.Controls.Viewbox _nativeSVG;

        public object NativeIcon { get {
                return this._nativeSVG;
            } }

        private Path _path;
        public Path Path { get {
                return null;
            } }

        public bool UseNativePath { get {
                return true;
            } }
        public void AttachInput(Implementation.InputGroupItem b) {
            // The index across all inputs is read here, but placement below uses the index among
            // inputs of the same kind.
            var index = this.Model.Inputs.IndexOf(b);
            var contentElement = b.ExternalObject;
            contentElement.VerticalAlignment = System.Windows.VerticalAlignment.Top;
            if (b is Label) {
                // Label content ignores hit testing, so mouse input passes through it to whatever
                // lies underneath.
                contentElement.IsHitTestVisible = false;
            }
            if (b is Prefix pref) {
                int col = 0;
                // Position among prefixes only. For inputs [Prefix A, Label, Prefix B, Suffix],
                // Prefix B gets 1 and goes after A in the stack. Insert needs every earlier prefix
                // to be attached already; otherwise the index is past the end of the children and
                // the call throws.
                int count = Model.Inputs.Where(i => i is Prefix).ToList().IndexOf(b);

                System.Windows.Controls.Grid.SetColumn(contentElement, col);
                this._prefixStack.Children.Insert(count, contentElement);
            }
            else if (b is Suffix suff) {

                int col =2;
                // Same rule as prefixes: the insert index counts only suffixes, so suffixes must
                // be attached in model order.
                int count = Model.Inputs.Where(i => i is Suffix).ToList().IndexOf(b);
                System.Windows.Controls.Grid.SetColumn(contentElement, col);
                this._suffixStack.Children.Insert(count, contentElement);
            }
            else {
                var col = 1;
                // Middle items are counted among inputs that are neither prefix nor suffix. The
                // grid's children also hold the two stacks. Order in a Grid's children only sets
                // draw order, because the column set here decides where the item sits.
                int count = Model.Inputs.Where(i=> !(i is Suffix) && !(i is Prefix)).ToList().IndexOf(b);
                System.Windows.Controls.Grid.SetColumn(contentElement, col);
                this._subContentContainer.Children.Insert(count, contentElement);
            }

        }
        /// <summary>
        /// Picks the panel by the same type test as AttachInput, so an input is removed from the
        /// panel it was put in.
        /// </summary>
        public void DetachInput(Implementation.InputGroupItem b) {
            var contentElement = b.ExternalObject;

            if (b is Prefix pref) {
                this._prefixStack.Children.Remove(contentElement);
            }
            else if (b is Suffix suff) {
                this._suffixStack.Children.Remove(contentElement);
            } else
            {
                this._subContentContainer.Children.Remove(contentElement);
            }

        }
        /// <summary>
        /// Each input is removed from the panel its kind was placed in.
        /// </summary>
        public void ClearInputs()
        {
            foreach (var i in this.Model.Inputs)
            {
                this.DetachInput(i);
            }
        }
        /// <summary>
        /// Builds the visual tree inside the given grid. Children are added in the order border
        /// box, main box, underline, so the underline draws on top. A null container only unhooks
        /// events.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            // Called with null when the view loses its container. Only focus handlers are undone,
            // and the built elements are left as they are.
            if (container == null) {
                UnhookEvents();
                return;
            }
            this.Container = (System.Windows.Controls.Grid)container;
            System.Windows.Controls.Border underLineBox = new System.Windows.Controls.Border();
            // While the model is disabled, the main box is not hit-testable, so clicks do not
            // reach it.
            underLineBox.IsHitTestVisible = !Model.IsDisabled;
            System.Windows.Controls.Border borderBox = new System.Windows.Controls.Border();
            this.Container.Children.Add(borderBox);
            this._borderBox = borderBox;

            this.Container.Children.Add(underLineBox);

            // ContentBox must be set before the cast below, because MainBox returns ContentBox.
            // After this line, mainBox and underLineBox are the same Border.
            this.ContentBox = underLineBox;

            System.Windows.Controls.Border mainBox = (System.Windows.Controls.Border)this.MainBox;

            Grid gridMainBox = new Grid();
            mainBox.Child = gridMainBox;

            Grid gridContainer = new Grid();

            // Auto, Star, Auto: the prefix and suffix columns size to their content, and the
            // middle column takes what is left. At 300 wide with 40 of prefixes and 20 of
            // suffixes, the middle column gets 240.
            gridContainer.ColumnDefinitions.Add(new System.Windows.Controls.ColumnDefinition() { Width = this.GridLength(1d, System.Windows.GridUnitType.Auto) });
            gridContainer.ColumnDefinitions.Add(new System.Windows.Controls.ColumnDefinition() { Width = this.GridLength(1d, System.Windows.GridUnitType.Star) });
            gridContainer.ColumnDefinitions.Add(new System.Windows.Controls.ColumnDefinition() { Width = this.GridLength(1d, System.Windows.GridUnitType.Auto) });

            StackPanel prefixStack = new StackPanel();
            prefixStack.Orientation = System.Windows.Controls.Orientation.Horizontal;

            StackPanel suffixStack = new StackPanel();
            suffixStack.Orientation = System.Windows.Controls.Orientation.Horizontal;

            System.Windows.Controls.Grid.SetColumn(prefixStack, 0);
            System.Windows.Controls.Grid.SetColumn(suffixStack, 2);
            this._prefixStack = prefixStack;
            this._suffixStack = suffixStack;

            gridContainer.Children.Add(this._prefixStack);
            gridContainer.Children.Add(this._suffixStack);

            // Matches the Comfortable case in UpdateSize, so the layout starts as Comfortable
            // until UpdateSize runs.
            gridContainer.Margin = this.Thickness(0d, this.GetRemSize(1.125), 0d, 0d);

            this._subContentContainer = gridContainer;
            gridMainBox.Children.Add(gridContainer);

            System.Windows.Controls.Border hr = new System.Windows.Controls.Border();
            hr.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
            // The underline is a 1-high bar pinned to the bottom of the container, with a fixed
            // translucent black fill.
            hr.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(138, 0, 0, 0));
            hr.Height = 1d;
            hr.IsHitTestVisible = false;
            hr.VerticalAlignment = VerticalAlignment.Bottom;

            System.Windows.Controls.Border underLineRipple = new System.Windows.Controls.Border();
            underLineRipple.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
            underLineRipple.VerticalAlignment = VerticalAlignment.Center;
            underLineRipple.Height = 2d;
            underLineRipple.IsHitTestVisible = false;
            // The ripple starts at half width and fully transparent. It shows only when an
            // animation from CreateRippleAnimationEffect raises its opacity.
            Infragistics.NativeUI.SetTransform(underLineRipple, new System.Windows.Media.ScaleTransform() { ScaleX = 0.5, ScaleY = 1d });
            underLineRipple.Opacity = 0d;
            this._underlineRipple = underLineRipple;
            hr.Child = this._underlineRipple;
            this._underline = hr;

            this.Container.Children.Add(hr);

            // Hooks focus events; it does nothing if they are already hooked.
            this.OnAttachedToUI();

            // Runs last, so the model sees a complete tree with the focus hooks in place.
            this.Model.OnViewReady();
        }
        public object MainBox { get {
                return this.ContentBox;
            } }
        public object BorderBox { get {
                return this._borderBox;
            } }
        public object Underline { get {
                return this._underline;
            } }
        public object UnderlineRipple { get {
                return this._underlineRipple;
            } }
        private object _childContentComponent;

        private System.Windows.Controls.Border _underlineRipple;

        private Border _underline;

        private Border _borderBox;

        private int _numSuffixColums;

        private int _numPrefixColumns;

        private StackPanel _prefixStack;

        private StackPanel _suffixStack;

        private System.Collections.Generic.List<Action> _events = new System.Collections.Generic.List<Action>();

        private bool _attached = false;

        public System.Windows.Controls.Border ContentBox { get; private set; }
        /// <summary>
        /// Only the top margin of the inner grid changes with density. A density not listed leaves
        /// the margin as it is. Calling this before OnContainerProvided fails, because the grid
        /// does not exist yet.
        /// </summary>
        public void UpdateSize()
        {
            switch (Model.ActualDensity)
            {
                case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable:
                    this._subContentContainer.Margin = this.Thickness(0d, this.GetRemSize(1.125d), 0d, 0d);
                    break;

                case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Cosy:
                    this._subContentContainer.Margin = this.Thickness(0d, this.GetRemSize(0.94737d), 0d, 0d);
                    break;

                case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact:
                    this._subContentContainer.Margin = this.Thickness(0d, this.GetRemSize(0.81818d), 0d, 0d);
                    break;

                case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Roomy:
                    this._subContentContainer.Margin = this.Thickness(0d, this.GetRemSize(0.68899d), 0d, 0d);
                    break;
            }
        }
        public void OnInputIdChanged()
        {
            this.Ready();
        }

        private Grid _subContentContainer;
        public double GetCurrentHeight() {
            // ActualHeight stays 0 until WPF has laid out the container.
            return Container.ActualHeight;
        }

        /// <summary>
        /// Hooks only when not already hooked, so repeated calls do not add handlers twice.
        /// </summary>
        public void OnAttachedToUI()
        {
            if (!this._attached) {
                this._attached = true;

                // MainBox must already have been built by OnContainerProvided.
                System.Windows.Controls.Border mainBox = (System.Windows.Controls.Border)this.MainBox;

                // GotFocus and LostFocus are routed events that bubble. Focus moving into or out
                // of any input inside the main box therefore reaches these handlers.
                mainBox.GotFocus += this.OnGotFocus;
                mainBox.LostFocus += this.OnLostFocus;
            }
        }
        public void OnDetachedFromUI()
        {
            UnhookEvents();
        }
        private void UnhookEvents()
        {
            // Skips the removal when nothing was hooked, for example when a null container arrives
            // before any real one.
            if (this._attached) {
                _attached = false;
                System.Windows.Controls.Border mainBox = (System.Windows.Controls.Border)this.MainBox;

                mainBox.GotFocus -= this.OnGotFocus;
                mainBox.LostFocus -= this.OnLostFocus;
            }
        }

        public double GetLabelHeight(Label l) {
            // Asks the label's own view, which reports the ActualHeight of the label's container.
            return l.View.GetCurrentHeight();
        }
        public void EnsureAnimationFactory()
        {
            // The dispatcher is a shared static. The first view that calls this sets it from its
            // container, and later calls leave it unchanged. Container must already be set.
            if (Infragistics.KeyFrameAnimationFactory.Dispatcher == null) {
                Infragistics.KeyFrameAnimationFactory.Dispatcher = this.Container.Dispatcher;
            }
        }

        public AnimationKeyFrameEffect CreateBorderAnimationEffect(AnimationKeyFrameEffectTiming timing)
        {
            // Each effect animates only opacity. The border, underline and ripple effects differ
            // only in their target element.
            return new AnimationKeyFrameEffect(this.BorderBox, AnimationKeyFrameEffectTargetType.Opacity, null, timing);
        }

        public AnimationKeyFrameEffect CreateUnderlineAnimationEffect(AnimationKeyFrameEffectTiming timing)
        {
            return new AnimationKeyFrameEffect(this.Underline, AnimationKeyFrameEffectTargetType.Opacity, null, timing);
        }

        public AnimationKeyFrameEffect CreateRippleAnimationEffect(AnimationKeyFrameEffectTiming timing)
        {
            return new AnimationKeyFrameEffect(this._underlineRipple, AnimationKeyFrameEffectTargetType.Opacity, null, timing);
        }

        public void UpdateInputAlignment(Input input)
        {
        }

        public void AppendContentChild(object content)
        {
            // Extra content shares the middle grid with the inputs and the two stacks. The cast
            // throws if the object is not a UIElement.
            this._subContentContainer.Children.Add((System.Windows.UIElement)content);
        }

        public void RemoveContentChild(object content)
        {
            this._subContentContainer.Children.Remove((System.Windows.UIElement)content);
        }

        public void OnGotFocus(object sender, RoutedEventArgs e)
        {
            this.Model.OnGotFocus();
        }

        public void OnLostFocus(object sender, RoutedEventArgs e)
        {
            this.Model.OnLostFocus();
        }
    }
}
