using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Event Args for the changed event.
	/// </summary>
	public class ColorEditorPanelSelectedValueChangedEventArgs : EventArgs, IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of ColorEditorPanelSelectedValueChangedEventArgs class.
		/// </summary>
		public ColorEditorPanelSelectedValueChangedEventArgs() : this(new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs()){}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Links the wrapper and the implementation in both directions. The XamColorEditor bridge
		/// receives these args but never copies their brushes into the forwarded args.
		/// </summary>
		internal ColorEditorPanelSelectedValueChangedEventArgs(Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			
			INotifyPropertyChanged notifyImpl = _implementation as INotifyPropertyChanged;
			if (null != notifyImpl)
				notifyImpl.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		
		internal Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs Implementation { get { return _implementation; } }

	/// <summary>
		/// Gets the new value.
		/// </summary>
		public System.Windows.Media.Brush NewValue
		{
			// Read live from the implementation on every get, so the value reflects any later
			// change to it.
			get	{ return this.Implementation.NewValue; }
		}

	/// <summary>
		/// Gets the old value.
		/// </summary>
		public System.Windows.Media.Brush OldValue
		{
			get	{ return this.Implementation.OldValue; }
		}

		internal readonly Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs _implementation;
		#endregion //Internal

		#region IWidgetExternalObject members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //IWidgetExternalObject members

		#region OnImplementationPropertyChanged
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// Drops a notification that is the echo of this wrapper's own SetInnerProperty call
			// for the same property name.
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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ColorEditorPanelSelectedValueChangedEventArgs
		{
			// Restoring the saved name keeps nested calls correct, and the finally block restores
			// it even when the setter throws.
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
	}
}
