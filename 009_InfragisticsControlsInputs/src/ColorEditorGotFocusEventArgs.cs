using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Event arguments for the color editor got focus event.
	/// </summary>
	public class ColorEditorGotFocusEventArgs : EventArgs, IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of ColorEditorGotFocusEventArgs class.
		/// </summary>
		public ColorEditorGotFocusEventArgs() : this(new Infragistics.Controls.Inputs.Implementation.ColorEditorGotFocusEventArgs()){}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Links the wrapper and the implementation in both directions, and subscribes to
		/// PropertyChanged only when the implementation supports it.
		/// </summary>
		internal ColorEditorGotFocusEventArgs(Infragistics.Controls.Inputs.Implementation.ColorEditorGotFocusEventArgs impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			
			INotifyPropertyChanged notifyImpl = _implementation as INotifyPropertyChanged;
			if (null != notifyImpl)
				notifyImpl.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		
		internal Infragistics.Controls.Inputs.Implementation.ColorEditorGotFocusEventArgs Implementation { get { return _implementation; } }

		internal readonly Infragistics.Controls.Inputs.Implementation.ColorEditorGotFocusEventArgs _implementation;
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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ColorEditorGotFocusEventArgs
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
