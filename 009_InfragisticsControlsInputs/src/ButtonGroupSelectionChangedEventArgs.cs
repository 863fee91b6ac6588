using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Event arguments for the selection changed event.
	/// </summary>
	public class ButtonGroupSelectionChangedEventArgs : EventArgs, IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of ButtonGroupSelectionChangedEventArgs class.
		/// </summary>
		public ButtonGroupSelectionChangedEventArgs() : this(new Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventArgs()){}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Links the wrapper and the implementation both ways, so either can be reached from the
		/// other.
		/// </summary>
		internal ButtonGroupSelectionChangedEventArgs(Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventArgs impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			
			// Implementations without INotifyPropertyChanged get no change forwarding.
			INotifyPropertyChanged notifyImpl = _implementation as INotifyPropertyChanged;
			if (null != notifyImpl)
				notifyImpl.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		
		internal Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventArgs Implementation { get { return _implementation; } }

		internal readonly Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventArgs _implementation;
		#endregion //Internal

		#region IWidgetExternalObject members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //IWidgetExternalObject members

		#region OnImplementationPropertyChanged
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// A change raised while this same property is being set through SetInnerProperty is
			// treated as this wrapper's own echo and is dropped.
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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ButtonGroupSelectionChangedEventArgs
		{
			// Saves and restores the prior name, so nested sets keep the outer suppression, and
			// finally restores it even when the setter throws.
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
