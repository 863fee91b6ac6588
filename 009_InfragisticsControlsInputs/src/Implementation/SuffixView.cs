/*
 * WPF view for a Suffix model. When given a Grid it adds an inner grid holding a ContentPresenter
 * bound to the Content of the model's external object, and children appended later go into that
 * inner grid. Attach and detach hook and unhook mouse enter and leave on the container, which
 * toggle the model's hover state. UpdateShiftPosition moves the container up by a quarter of its
 * height when the shift type is Border.
 */
using Infragistics.Controls.Inputs.ExportData;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class SuffixView : InputViewBase, ISuffixView
    {
        #region Members
        private FontInfo _font;
        private Grid _subContentContainer;
        private bool _attached = true;
        #endregion // Members

        #region Constructor

        public SuffixView()
        {
        }

        #endregion // Constructor

        #region Properties



        #region Model
        
            public Suffix Model
            {
                get;
                set;
            }

        #endregion // Model

        #endregion // Properties

        #region Methods

        public void OnInit()
        {
        }
        public bool Ready()
        {
            return true;
        }

        private Grid Container { get; set; }
        public System.Windows.Shapes.Path Path
        {
            get
            {
                return null;
            }
        }

        public void OnContainerProvided(System.Object container)
        {
            // A null container is treated as detachment. It unhooks events from the container
            // stored earlier, so a container must have been provided before.
            if (container == null)
            {
                UnhookEvents();
                return;
            }
            this.Container = (Grid)container;
            _subContentContainer = new Grid();
            Container.Children.Add(_subContentContainer);
            // The arrow cursor is set on the inner grid so its content shows a plain pointer
            // whatever cursor the surrounding control uses.
            _subContentContainer.Cursor = System.Windows.Input.Cursors.Arrow;

            var presenter = new ContentPresenter();
            // The binding source is the model's external wrapper, so the presenter follows changes
            // to that wrapper's Content property.
            presenter.SetBinding(ContentPresenter.ContentProperty, new System.Windows.Data.Binding { Path = new System.Windows.PropertyPath("Content"), Source = this.Model.ExternalObject });
            _subContentContainer.Children.Add(presenter);

            this.Model.OnViewReady();
        }

        private void UnhookEvents()
        {
            Container.MouseEnter -= _mouseEnter;
            Container.MouseLeave -= _mouseLeave;
        }


        public void UpdateShiftPosition()
        { 

            var transform = new TransformGroup();

            // For Border the shift is a quarter of the current actual height upward. For example,
            // height 40 gives Y = -10, while other shift types give 0. Before layout ActualHeight
            // is 0, so no shift is applied yet.
            transform.Children.Add(new TranslateTransform() { Y = (Model.ShiftType == SuffixShiftType.Border)? GetCurrentHeight() * -0.25 : 0 });
            // The scale is identity, so only the translation changes the container's position.
            transform.Children.Add(new ScaleTransform() { ScaleX = 1, ScaleY = 1});

            Container.SetTransform(transform);
            Container.RenderTransformOrigin = new System.Windows.Point(0,0);

        }

        private double GetCurrentHeight()
        {
            return Container.ActualHeight;
        }
        public void OnSuffixIdChanged()
        {
            this.Ready();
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
            _attached = true;

            // The handlers forward to the model's OnMouseEnter and OnMouseLeave. The container
            // must already be set by OnContainerProvided.
            Container.MouseEnter += _mouseEnter;
            Container.MouseLeave += _mouseLeave;
        }

        public void OnDetachedFromUI()
        {
            _attached = false;
            UnhookEvents();
        }

        public void AppendSubContent(System.Object content)
        {
            // The content must be a UIElement or the cast throws. It is added alongside the bound
            // ContentPresenter in the inner grid.
            _subContentContainer.Children.Add((UIElement)content);
        }
        #endregion // Methods
    }
}
