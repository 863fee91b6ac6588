/*
 * Exposes an inner button implementation's click and mouse events as events on this control, and
 * places the implementation's drawing grid into the control's template. Each public event
 * subscribes to the matching implementation event only when its first handler is added, and
 * unsubscribes only when its last handler is removed. Private handlers pass each implementation
 * event on to a protected virtual raiser, which calls the subscribers. SetInnerProperty marks
 * which property name is being pushed into the implementation while a setter runs, so the matching
 * change notification is not echoed back.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Controls;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Inputs.Implementation;


#pragma warning disable CS0108

namespace Infragistics.Controls.Inputs
{
    public partial class XamButton : System.Windows.Controls.ContentControl, System.ComponentModel.INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
    {

        /// <summary>
        /// Passes the container straight to the implementation, which draws into it.
        /// OnCreateImplementation uses the same call with its own grid.
        /// </summary>
        public void ProvideContainer(Object container)
        {
            Implementation.ProvideContainer(container);
        }




        /// <summary>
        /// Saves the name already being set, swaps in propertyName for the duration of the setter,
        /// and restores the saved name in finally. This holds for nested calls and exceptions. For
        /// example, if setting A leads to setting B, the field reads "B" during B, "A" again once B
        /// returns, and the earlier value once A finishes.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamButton
        {
            string previouslyBeingSet = d._innerPropertyBeingSet;

            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = previouslyBeingSet;
            }
        }

        /// <summary>
        /// Converts the implementation's arguments to the public type. Because of the "as" cast,
        /// handlers receive null if the conversion returns any other type.
        /// </summary>
        private void OnClicked(object sender, Infragistics.Controls.Inputs.Implementation.ButtonClickEventArgs args)
        {
            OnClicked(WidgetUtilities.ToExternalObject(args) as ButtonClickEventArgs);
        }

        protected virtual void OnClicked(ButtonClickEventArgs e)
        {
            // The delegate is copied to a local first, so a handler removed between the null check
            // and the call cannot make the call run on null.
            var handlers = _clicked;
            if (handlers != null)
            {
                handlers(this, e);
            }
        }

        /// <summary>
        /// The implementation is subscribed to lazily. Adding the first handler takes _clicked from
        /// null to non-null and subscribes once. Adding a second handler finds previousValue
        /// non-null and adds nothing to the implementation.
        /// </summary>
        public event ButtonClickEventHandler Clicked
        {
            add
            {
                ButtonClickEventHandler previousValue = _clicked;
                _clicked += value;

                // The test compares the state before and after, so adding a null handler, which
                // leaves _clicked null, never subscribes.
                if (_clicked != null && previousValue == null)
                {
                    Implementation.Clicked += new Infragistics.Controls.Inputs.Implementation.ButtonClickEventHandler(OnClicked);
                }
            }
            remove
            {
                ButtonClickEventHandler previousValue = _clicked;
                _clicked -= value;

                // The implementation is unsubscribed only when the last handler is removed.
                // Removing a handler that was never added leaves _clicked unchanged and does
                // nothing.
                if (_clicked == null && previousValue != null)
                {
                    // A new delegate can remove the earlier one because delegates compare equal
                    // when their target and method match.
                    Implementation.Clicked -= new Infragistics.Controls.Inputs.Implementation.ButtonClickEventHandler(OnClicked);
                }
            }
        }

        private void OnMouseDown(object sender, System.Windows.Input.MouseEventArgs e)
        {
            OnMouseDown(e);
        }

        protected virtual void OnMouseDown(MouseEventArgs e)
        {
            var handlers = _mouseDown;
            if (handlers != null)
            {
                handlers(this, e);
            }
        }

        /// <summary>
        /// "new" hides the base element's MouseDown. Handlers added through this type are raised
        /// from the implementation, while handlers added through a base-class reference go to the
        /// base event instead. The same holds for MouseEnter, MouseLeave and MouseUp below.
        /// </summary>
        public new event System.Windows.Input.MouseEventHandler MouseDown
        {
            add
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseDown;
                _mouseDown += value;

                if (_mouseDown != null && previousValue == null)
                {
		            // As with Clicked, the implementation is subscribed only on the change from no
		            // handlers to one.
		            Implementation.MouseDown += new System.Windows.Input.MouseEventHandler(OnMouseDown);
                }
            }
            remove
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseDown;
                _mouseDown -= value;

                if (_mouseDown == null && previousValue != null)
                {
		            Implementation.MouseDown -= new System.Windows.Input.MouseEventHandler(OnMouseDown);
                }
            }
        }

        private void OnMouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            OnMouseEnter(e);
        }

        protected virtual void OnMouseEnter(MouseEventArgs e)
        {
            var handlers = _mouseEnter;
            if (handlers != null)
            {
                handlers(this, e);
            }
        }

        public new event System.Windows.Input.MouseEventHandler MouseEnter
        {
            add
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseEnter;
                _mouseEnter += value;

                if (_mouseEnter != null && previousValue == null)
                {
		            // The same lazy subscription pattern applies to MouseEnter.
		            Implementation.MouseEnter += new System.Windows.Input.MouseEventHandler(OnMouseEnter);
                }
            }
            remove
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseEnter;
                _mouseEnter -= value;

                if (_mouseEnter == null && previousValue != null)
                {
		            Implementation.MouseEnter -= new System.Windows.Input.MouseEventHandler(OnMouseEnter);
                }
            }
        }

        private void OnMouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            OnMouseLeave(e);
        }

        protected virtual void OnMouseLeave(MouseEventArgs e)
        {
            var handlers = _mouseLeave;
            if (handlers != null)
            {
                handlers(this, e);
            }
        }

        public new event System.Windows.Input.MouseEventHandler MouseLeave
        {
            add
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseLeave;
                _mouseLeave += value;

                if (_mouseLeave != null && previousValue == null)
                {
		            // The same lazy subscription pattern applies to MouseLeave.
		            Implementation.MouseLeave += new System.Windows.Input.MouseEventHandler(OnMouseLeave);
                }
            }
            remove
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseLeave;
                _mouseLeave -= value;

                if (_mouseLeave == null && previousValue != null)
                {
		            Implementation.MouseLeave -= new System.Windows.Input.MouseEventHandler(OnMouseLeave);
                }
            }
        }

        private void OnMouseUp(object sender, System.Windows.Input.MouseEventArgs e)
        {
            OnMouseUp(e);
        }

        protected virtual void OnMouseUp(MouseEventArgs e)
        {
            var handlers = _mouseUp;
            if (handlers != null)
            {
                handlers(this, e);
            }
        }

        public new event System.Windows.Input.MouseEventHandler MouseUp
        {
            add
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseUp;
                _mouseUp += value;

                if (_mouseUp != null && previousValue == null)
                {
		            // The same lazy subscription pattern applies to MouseUp.
		            Implementation.MouseUp += new System.Windows.Input.MouseEventHandler(OnMouseUp);
                }
            }
            remove
            {
                System.Windows.Input.MouseEventHandler previousValue = _mouseUp;
                _mouseUp -= value;

                if (_mouseUp == null && previousValue != null)
                {
		            Implementation.MouseUp -= new System.Windows.Input.MouseEventHandler(OnMouseUp);
                }
            }
        }

        //
        // INotifyPropertyChanged
        //

        /// <summary>
        /// Called when a property changes.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            var handlers = _propertyChanged;
            if (handlers != null)
            {
                // Each notification gets its own argument object carrying only the property name.
                handlers(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Unlike the events above, PropertyChanged is not linked to any implementation event. The
        /// add and remove accessors only update the local delegate, which OnPropertyChanged raises.
        /// </summary>
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                _propertyChanged += value;
            }
            remove
            {
                _propertyChanged -= value;
            }
        }

        private void XamButton_SizeChanged(object sender, SizeChangedEventArgs e)
        {
        }

        #region Template Parts
        #region RootContent
        /// <summary>
        /// The RootContent Part.
        /// </summary>
        internal System.Windows.Controls.ContentControl RootContent { get; set; }
		#endregion RootContent
        #endregion Template Parts
        #region OnApplyTemplate
		/// <summary>
		/// When overridden in a derived class, is invoked whenever application code or internal processes (such as a rebuilding layout pass) call <see cref="M:System.Windows.Controls.Control.ApplyTemplate" />. In simplest terms, this means the method is called just before a UI element displays in an application. For more information, see Remarks.
		/// </summary>
		public override void OnApplyTemplate()
        {
            // The base template is applied first, so GetTemplateChild can find parts of the new
            // template.
            base.OnApplyTemplate();
            // The grid is taken out of the old part before it is placed in the new one. A WPF
            // element can have only one logical parent, so placing it in the new part while the
            // old one still holds it would fail.
            if (RootContent != null)
                RootContent.Content = null;
            // The template must contain a ContentControl named PART_CONTENT. Because of the direct
            // cast, any other type throws here, and a missing part leaves null, which fails on the
            // next line.
            RootContent = (System.Windows.Controls.ContentControl)GetTemplateChild("PART_CONTENT");
            // _contentGrid is created in OnCreateImplementation, so that method has to have run
            // before the template is applied.
            RootContent.Content = _contentGrid;
        }
		#endregion OnApplyTemplate
    }
}
