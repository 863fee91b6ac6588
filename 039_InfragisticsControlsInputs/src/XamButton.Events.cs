using System;
using Infragistics.Controls.Inputs.Implementation;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using Infragistics.Controls.Inputs;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs
{
    public partial class XamButton:System.Windows.Controls.ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// @func ProvideContainer
		/// <summary>
		/// You do not call this method directly. It is called by the system and is required for Infragistics controls to work. 
		/// </summary>
		/// <param name="container"></param>
		public void ProvideContainer(object container)
		{
			this.Implementation.ProvideContainer(container);
		}

		#region META
		
        /// <param name="d">The instance whose property is about to be set.</param>
        /// <param name="newValue">The new value to use when setting the property.</param>
        /// <param name="setter">The native property setter.</param>
        /// <param name="propertyName">The name of the native property.</param>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamButton
        {
            // The previous name is saved and restored instead of cleared, so a nested inner set
            // keeps the outer property's name once it returns.
            var oldInnerPropertyBeingSet = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;

            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Restoring in finally keeps the marker correct even when the setter throws;
                // otherwise later changes would look as if they came from that inner property.
                d._innerPropertyBeingSet = oldInnerPropertyBeingSet;
            }
        }

        #region EVENTS
	
		private void OnClicked(object sender, Infragistics.Controls.Inputs.Implementation.ButtonClickEventArgs args)
		{
			// The shared button's event arguments are turned into the public type before the
			// virtual overload runs, so overrides and subscribers never see the internal type.
			OnClicked((ButtonClickEventArgs)WidgetUtilities.ToExternalObject(args));
		}

		protected virtual void OnClicked(ButtonClickEventArgs e)
		{
			// The delegate is copied to a local so a handler removed on another thread between the
			// null check and the call cannot cause a null call.
			ButtonClickEventHandler evnt = _clicked;
			if (evnt != null)
			{
				evnt(this, e);
			}
		}

        /// @event Clicked
		/// <summary>
		/// This event is fired when the user clicks on the button. Clicking on the button requires that the user has the left mouse button pressed down and has released it while the mouse cursor is over the button.
		/// </summary>
		public event ButtonClickEventHandler Clicked
		{
			add
			{
				// The shared button is subscribed only when the first handler arrives, so it
				// raises no Clicked calls into this wrapper while nobody listens.
				var oldValue = this._clicked;
				this._clicked += value;
				// Both checks are needed: adding a null handler leaves the list null, and adding a
				// second handler must not attach OnClicked twice, which would report each click
				// twice.
				if (this._clicked != null && oldValue == null)
					this.Implementation.Clicked += this.OnClicked;
			}
			remove
			{
				var oldValue = this._clicked;
				this._clicked -= value;
				// Detach only when the last handler goes; removing a handler that was never added
				// leaves the list unchanged and the shared subscription in place.
				if (this._clicked == null && oldValue != null)
					this.Implementation.Clicked -= this.OnClicked;
			}
		}
	
		private void OnMouseDown(object sender, MouseEventArgs e)
		{
			OnMouseDown(e);
		}

		protected virtual void OnMouseDown(MouseEventArgs e)
		{
			var evnt = this._mouseDown;
			if (evnt != null)
			{
				evnt(this, e);
			}
		}

        /// @event MouseDown
		/// <summary>
		/// This event is fired when the user has pressed the left mouse button down while the mouse cursor is over the button.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseDown
		{
			add
			{
				var oldValue = this._mouseDown;
				this._mouseDown += value;
				// Same first-handler rule as Clicked: the shared button's MouseDown is watched
				// only while this event has at least one handler.
				if (this._mouseDown != null && oldValue == null)
					this.Implementation.MouseDown += this.OnMouseDown;
			}
			remove
			{
				var oldValue = this._mouseDown;
				this._mouseDown -= value;
				if (this._mouseDown == null && oldValue != null)
					this.Implementation.MouseDown -= this.OnMouseDown;
			}
		}
	
		private void OnMouseEnter(object sender, MouseEventArgs e)
		{
			OnMouseEnter(e);
		}

		protected virtual void OnMouseEnter(MouseEventArgs e)
		{
			var evnt = this._mouseEnter;
			if (evnt != null)
			{
				evnt(this, e);
			}
		}

        /// @event MouseEnter
		/// <summary>
		/// This event is fired when the mouse cursor moves over the button.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseEnter
		{
			add
			{
				var oldValue = this._mouseEnter;
				this._mouseEnter += value;
				if (this._mouseEnter != null && oldValue == null)
					this.Implementation.MouseEnter += this.OnMouseEnter;
			}
			remove
			{
				var oldValue = this._mouseEnter;
				this._mouseEnter -= value;
				if (this._mouseEnter == null && oldValue != null)
					this.Implementation.MouseEnter -= this.OnMouseEnter;
			}
		}
	
		private void OnMouseLeave(object sender, MouseEventArgs e)
		{
			OnMouseLeave(e);
		}

		protected virtual void OnMouseLeave(MouseEventArgs e)
		{
			var evnt = this._mouseLeave;
			if (evnt != null)
			{
				evnt(this, e);
			}
		}

        /// @event MouseLeave
		/// <summary>
		/// This event is fired when the mouse cursor moves outside of the button.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseLeave
		{
			add
			{
				var oldValue = this._mouseLeave;
				this._mouseLeave += value;
				if (this._mouseLeave != null && oldValue == null)
					this.Implementation.MouseLeave += this.OnMouseLeave;
			}
			remove
			{
				var oldValue = this._mouseLeave;
				this._mouseLeave -= value;
				if (this._mouseLeave == null && oldValue != null)
					this.Implementation.MouseLeave -= this.OnMouseLeave;
			}
		}
	
		private void OnMouseUp(object sender, MouseEventArgs e)
		{
			OnMouseUp(e);
		}

		protected virtual void OnMouseUp(MouseEventArgs e)
		{
			var evnt = this._mouseUp;
			if (evnt != null)
			{
				evnt(this, e);
			}
		}

        /// @event MouseUp
		/// <summary>
		/// This event is fired when the user releases the left mouse button while the cursor is over the button.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseUp
		{
			add
			{
				var oldValue = this._mouseUp;
				this._mouseUp += value;
				if (this._mouseUp != null && oldValue == null)
					this.Implementation.MouseUp += this.OnMouseUp;
			}
			remove
			{
				var oldValue = this._mouseUp;
				this._mouseUp -= value;
				if (this._mouseUp == null && oldValue != null)
					this.Implementation.MouseUp -= this.OnMouseUp;
			}
		}
        #endregion //EVENTS

        #endregion //META

        #region INotifyPropertyChanged Members

        /// <param name="propertyName"></param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copied to a local so the null check and the call see the same handler list.
            var propertyChanged = _propertyChanged;
            if (null != propertyChanged)
            {
                propertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Internal use only.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                // Unlike the mouse and click events, this list has no link to the shared button
                // and is raised only through OnPropertyChanged.
                _propertyChanged += value;
            }
            remove
            {
                _propertyChanged -= value;
            }
        }

        #endregion

        private void XamButton_SizeChanged(object sender, SizeChangedEventArgs e)
        {


        }
        
        #region Compatability with native

        #region OnApplyTemplate
        /// <summary>
        /// Called when the Style has been applied.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // The template must hold a ContentControl named PART_CONTENT: if the part is absent,
            // the next line throws on null; if it has another type, the cast throws.
            if (RootContent != null)
                RootContent.Content = null;
            RootContent = (ContentControl)GetTemplateChild("PART_CONTENT");
            // The shared button's content grid is placed again on every template application, so a
            // restyled control keeps showing it.
            RootContent.Content = _contentGrid;

        }

        internal ContentControl RootContent { get; set; }
       
        #endregion // OnApplyTemplate


        #endregion // Compatability with native
    }
}
