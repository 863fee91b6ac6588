using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Collections;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Collection of <see cref="XamButton"/> objects
	/// </summary>
	public class ButtonGroupButtonCollection : ObservableCollectionWrapper<XamButton>, IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of ButtonGroupButtonCollection class.
		/// </summary>
		public ButtonGroupButtonCollection() : this(new Infragistics.Controls.Inputs.Implementation.ButtonGroupButtonCollection()){}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Wraps the implementation's collection so that items cross between the public XamButton
		/// and the implementation Button through WidgetUtilities in both directions.
		/// </summary>
		internal ButtonGroupButtonCollection(Infragistics.Controls.Inputs.Implementation.ButtonGroupButtonCollection impl):
				base(new AdapterNotifyCollection<XamButton, Infragistics.Controls.Inputs.Implementation.Button>(impl,
																zz => (XamButton) WidgetUtilities.ToExternalObject(zz), 
																zz => (Infragistics.Controls.Inputs.Implementation.Button) WidgetUtilities.FromExternalObject(zz)))
		{
			this._implementation = impl;
			// Unlike the event args wrappers, no PropertyChanged subscription is made here, so
			// OnImplementation_PropertyChangedImpl is never attached by the shown code.
			this._implementation.ExternalObject = this;
			
		}

		
		internal Infragistics.Controls.Inputs.Implementation.ButtonGroupButtonCollection Implementation { get { return _implementation; } }

		internal readonly Infragistics.Controls.Inputs.Implementation.ButtonGroupButtonCollection _implementation;
		#endregion //Internal

		#region IWidgetExternalObject members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //IWidgetExternalObject members

		#region OnImplementationPropertyChanged
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			if (e.PropertyName == _innerPropertyBeingSet)
				return;

			this.OnImplementation_PropertyChanged(e.PropertyName);
		}

		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
		}
		#endregion //OnImplementationPropertyChanged

		#region SetInnerProperty
		/// <summary>
		/// Used internally by the designer assembly.
		/// </summary>
		/// <param name="d">The object on which to set the property</param>
		/// <param name="newValue">The new value</param>
		/// <param name="setter">The action used to set the value</param>
		/// <param name="propertyName">The name of the property being updated</param>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ButtonGroupButtonCollection
		{
			// The name is restored in finally, so an exception thrown by the setter does not leave
			// the property suppressed.
			string oldValue = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = oldValue;
			}
		}

		/// <summary>
		/// Name of the property being updated.
		/// </summary>
		protected string _innerPropertyBeingSet;
		#endregion //SetInnerProperty

		#region CollectionResetting
		private EventHandler<EventArgs> _collectionResetting;

		private void OnCollectionResetting(object sender, EventArgs e)
		{
			this.OnCollectionResetting(e);
		}

		/// <summary>
		/// Raises the CollectionResetting event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnCollectionResetting(EventArgs e)
		{
			// The handler is copied to a local first, so an unsubscribe on another thread between
			// the check and the call cannot cause a null invocation.
			EventHandler<EventArgs> handler = _collectionResetting;
			if (handler != null)
				handler(this, e);
		}

		/// <summary>
		/// Occurs when the collection is being reset.
		/// </summary>
		public event EventHandler<EventArgs> CollectionResetting
		{
			add
			{
				// The implementation event is subscribed only on the first public subscriber and
				// released only after the last one, so the implementation holds at most one
				// reference back to this wrapper.
				EventHandler<EventArgs> previous = _collectionResetting;
				_collectionResetting += value;
				if (_collectionResetting != null && previous == null)
					this.Implementation.CollectionResetting += OnCollectionResetting;
			}
			remove
			{
				EventHandler<EventArgs> previous = _collectionResetting;
				_collectionResetting -= value;
				if (_collectionResetting == null && previous != null)
					this.Implementation.CollectionResetting -= OnCollectionResetting;
			}
		}
		#endregion //CollectionResetting
	}
}
