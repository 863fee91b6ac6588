/*
 * Lays out an input group inside a supplied Grid and forwards focus changes from its content
 * border to the owning InputGroup model. OnContainerProvided must run first: it stacks a border
 * box, a content Border and a bottom underline in the container, and builds a three-column inner
 * grid holding a prefix stack, the main inputs and a suffix stack. AttachInput and DetachInput
 * then place or remove each item's element in the panel that matches its kind, and UpdateSize sets
 * the inner grid's top margin from the model's density. The border box, underline and ripple are
 * exposed as targets for keyframe animation effects.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Threading;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class InputGroupView : InputViewBase, IInputGroupView
    {
        Infragistics.FontInfo _font;
        Viewbox _nativeSVG;
        System.Windows.Shapes.Path _path;
        System.Windows.Controls.Grid _subContentContainer;
        object _childContentComponent;
        System.Windows.Controls.Border _underlineRipple;
        System.Windows.Controls.Border _underline;
        System.Windows.Controls.Border _borderBox;
        int _numSuffixColums;
        int _numPrefixColumns;
        StackPanel _prefixStack;
        StackPanel _suffixStack;

        public InputGroupView()
        {
            
        }
        public InputGroup Model { get; set; }

        List<Action> _events = new List<Action>();

        #region IViewBase

        public void OnInit()
        {
        }


        public bool Ready()
        {
            return true;
        }

        System.Windows.Controls.Grid Container { get; set; }


        public object NativeIcon { get { return _nativeSVG; } }
        public System.Windows.Shapes.Path Path { get { return null; } }

        public bool UseNativePath { get { return true; } }

        /// <summary>
        /// Each item's position among items of its own kind in Model.Inputs becomes its insert
        /// index in the target panel. Items of that kind that come earlier in Model.Inputs must
        /// already be attached, because Insert needs an index no greater than the panel's child
        /// count.
        /// </summary>
        public void AttachInput(InputGroupItem b)
        {
            int index = Model.Inputs.IndexOf(b);
            FrameworkElement ext = b.ExternalObject;
            ext.VerticalAlignment = System.Windows.VerticalAlignment.Top;
            // Labels take no hit testing, so clicks on them reach the elements underneath.
            if (b is Label)
            {
                ext.IsHitTestVisible = false;
            }

            if (b is Prefix)
            {
                int startIndex = Model.Inputs.Where(i => i is Prefix).ToList().IndexOf(b);
                Grid.SetColumn(ext, 0);
                _prefixStack.Children.Insert(startIndex, ext);
            }
            else if (b is Suffix)
            {
                int startIndex = Model.Inputs.Where(i => i is Suffix).ToList().IndexOf(b);
                Grid.SetColumn(ext, 2);
                _suffixStack.Children.Insert(startIndex, ext);
            }
            else
            {
                // Main inputs go straight into the inner grid, which also holds the two stacks.
                // For Inputs = [Prefix, Input, Suffix] the Input gets index 0 and lands ahead of
                // both stacks; that changes only drawing order, because the column is set
                // explicitly.
                int startIndex = Model.Inputs.Where(i => i is Suffix == false && i is Prefix == false).ToList().IndexOf(b);
                Grid.SetColumn(ext, 1);
                _subContentContainer.Children.Insert(startIndex, ext);
            }
        }

        /// <summary>
        /// Picks the panel by the item's kind, the same way AttachInput does, so an item must keep
        /// its kind between attach and detach.
        /// </summary>
        public void DetachInput(InputGroupItem b)
        {
            FrameworkElement ext = b.ExternalObject;
            if (b is Prefix)
            {
                _prefixStack.Children.Remove(ext);
            }
            else if (b is Suffix)
            {
                _suffixStack.Children.Remove(ext);
            }
            else
            {
                _subContentContainer.Children.Remove(ext);
            }
        }
        /// <summary>
        /// Each input is removed from the panel its kind was placed in.
        /// </summary>
        public void ClearInputs()
        {
            for (int i = 0; i < Model.Inputs.Count; i++)
            {
                var o = Model.Inputs[i];
                this.DetachInput(o);
            }
        }
        /// <summary>
        /// Builds the visual tree once per container. A null container only unhooks events.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            // A null container means the view is leaving its container; the visual tree is kept
            // and only the focus handlers are removed.
            if (container == null)
            {
                this.UnhookEvents();
                return;
            }
            this.Container = (Grid)container;

            // Hit testing on the content border follows the model's disabled state as it is when
            // the view is built.
            var b = new Border();
            b.IsHitTestVisible = !this.Model.IsDisabled;
            var borderBox = new Border();
            // The border box is added before the content border and the underline is added last,
            // so the underline draws on top of both.
            this.Container.Children.Add(borderBox);
            _borderBox = borderBox;
            this.Container.Children.Add(b);
            this.ContentBox = b;
          

            Border bo = (Border)MainBox;
            var grid = new Grid();
            bo.Child = grid;
            var subContentContainer = new Grid();

            // Auto, star, auto: prefixes and suffixes take their natural width and the main inputs
            // fill whatever width remains.
            var c1 = new ColumnDefinition();
            c1.Width = GridLength(1, SR.UIGridUnitType.AUTO);
            subContentContainer.ColumnDefinitions.Add(c1);

            var c2 = new ColumnDefinition();
            c2.Width = GridLength(1, SR.UIGridUnitType.STAR);
            subContentContainer.ColumnDefinitions.Add(c2);

            var c3 = new ColumnDefinition();
            c3.Width = GridLength(1, SR.UIGridUnitType.AUTO);
            subContentContainer.ColumnDefinitions.Add(c3);

            var prefixStack = new StackPanel();
            prefixStack.Orientation = Orientation.Horizontal;

            var suffixStack = new StackPanel();
            suffixStack.Orientation = Orientation.Horizontal;

            Grid.SetColumn(prefixStack, 0);
            Grid.SetColumn(suffixStack, 2);
            _prefixStack = prefixStack;
            _suffixStack = suffixStack;
            subContentContainer.Children.Add(_prefixStack);
            subContentContainer.Children.Add(_suffixStack);

            // Starts with the MEDIUM top margin; UpdateSize replaces it when the density changes.
            subContentContainer.Margin = Thickness(0, GetRemSize(1.125), 0, 0);
            _subContentContainer = subContentContainer;
            grid.Children.Add(subContentContainer);


            var c = new Border();
            c.HorizontalAlignment = SR.UIHorizontalAlignment.STRETCH;
            // A one-unit-high, semi-transparent black line pinned to the bottom of the container.
            c.Background = new SolidColorBrush(Color.FromArgb(0x8A, 0x0, 0x0, 0x0));
            c.Height = 1;
            c.IsHitTestVisible = false;
            c.VerticalAlignment = SR.UIVerticalAlignment.BOTTOM;

            var rippleBkg = new Border();
            rippleBkg.HorizontalAlignment = SR.UIHorizontalAlignment.STRETCH;
            rippleBkg.VerticalAlignment = SR.UIVerticalAlignment.CENTER;
            rippleBkg.Height = 2;
            rippleBkg.IsHitTestVisible = false;
            // The ripple starts at half width and fully transparent, so it stays hidden until an
            // animation created by CreateRippleAnimationEffect changes it.
            NativeUI.SetTransform(rippleBkg, new ScaleTransform() { ScaleX = .5, ScaleY = 1  });
            rippleBkg.Opacity = 0;
            _underlineRipple = rippleBkg;
            c.Child = _underlineRipple;
            _underline = c;
            this.Container.Children.Add(c);
            // _attached starts false, so this call hooks the focus handlers on the first build.
            this.OnAttachedToUI();
            // Tells the model the view is built; the panels that AttachInput needs exist from this
            // point on.
            this.Model.OnViewReady();
        }

        public object MainBox { get { return this.ContentBox; } }

        public object BorderBox { get { return _borderBox; } }

        public object Underline { get { return _underline; } }

        public object UnderlineRipple { get { return _underlineRipple; } }


        public Border ContentBox { get; private set; }

        public void UpdateSize()
        {
            // Only the inner grid's top margin depends on density. A density not listed here
            // leaves the current margin as it is.
            switch (Model.ActualDensity)
            {
                case ControlDisplayDensity.MEDIUM:
                    _subContentContainer.Margin = Thickness(0, GetRemSize(1.125), 0, 0);
                    break;
                case ControlDisplayDensity.COMFORTABLE:
                    _subContentContainer.Margin = Thickness(0, GetRemSize(0.94737), 0, 0);
                    break;
                case ControlDisplayDensity.COMPACT:
                    _subContentContainer.Margin = Thickness(0, GetRemSize(0.81818), 0, 0);
                    break;
                case ControlDisplayDensity.COZY:
                    _subContentContainer.Margin = Thickness(0, GetRemSize(0.68899), 0, 0);
                    break;
            }
            
        }

        public void OnInputIdChanged()
        {
            this.Ready();
        }

        public double GetCurrentHeight()
        {
            return this.Container.ActualHeight;
        }
        bool _attached = false;
        /// <summary>
        /// The _attached flag keeps the focus handlers from being added twice, so repeated calls
        /// subscribe only once.
        /// </summary>
        public void OnAttachedToUI()
        {
            if (!_attached)
            {
                _attached = true;
                Border bo = (Border)MainBox;
                bo.GotFocus += OnGotFocus;
                bo.LostFocus += OnLostFocus;
            }
        }
        public void OnDetachedFromUI()
        {
            this.UnhookEvents();
        }
        /// <summary>
        /// Undoes OnAttachedToUI only while attached, so it can run both here and from a null
        /// container without unsubscribing twice.
        /// </summary>
        void UnhookEvents()
        {
            if (_attached)
            {
                _attached = false;
                Border bo = (Border)MainBox;
                bo.GotFocus -= OnGotFocus;
                bo.LostFocus -= OnLostFocus;
            }
        }
        #endregion


        public double GetLabelHeight(Label l)
        {
            return l.View.GetCurrentHeight();
        }


        /// <summary>
        /// Sets the shared animation factory's dispatcher only when it has none, so the first view
        /// to call this decides it. It needs Container to be set, so it must follow
        /// OnContainerProvided.
        /// </summary>
        public void EnsureAnimationFactory()
        {
            if (Infragistics.KeyFrameAnimationFactory.Dispatcher == null)
            {
                Infragistics.KeyFrameAnimationFactory.Dispatcher =
                this.Container.Dispatcher;
            }
        }
        public Infragistics.AnimationKeyFrameEffect CreateBorderAnimationEffect(Infragistics.AnimationKeyFrameEffectTiming timing)
        {
            return new Infragistics.AnimationKeyFrameEffect(this.BorderBox, SR.AnimationKeyFrameEffectTargetType.ELEMENT, null, timing);
        }
        public Infragistics.AnimationKeyFrameEffect CreateUnderlineAnimationEffect(Infragistics.AnimationKeyFrameEffectTiming timing)
        {
            return new Infragistics.AnimationKeyFrameEffect(this.Underline, SR.AnimationKeyFrameEffectTargetType.ELEMENT, null, timing);
        }
        public Infragistics.AnimationKeyFrameEffect CreateRippleAnimationEffect(Infragistics.AnimationKeyFrameEffectTiming timing)
        {
            return new Infragistics.AnimationKeyFrameEffect(_underlineRipple, SR.AnimationKeyFrameEffectTargetType.ELEMENT, null, timing);
        }

        public void UpdateInputAlignment(Input input)
        {

        }

        /// <summary>
        /// Adds the content straight into the inner grid without a column, which places it in
        /// column 0.
        /// </summary>
        public void AppendContentChild(object content)
        {
            _subContentContainer.Children.Add((UIElement)content);
        }
        public void RemoveContentChild(object content)
        {
            _subContentContainer.Children.Remove((UIElement)content);
        }

        public void OnGotFocus(object sender, RoutedEventArgs e)
        {
            Model.OnGotFocus();
        }
        public void OnLostFocus(object sender, RoutedEventArgs e)
        {
            Model.OnLostFocus();
        }
    }
}
