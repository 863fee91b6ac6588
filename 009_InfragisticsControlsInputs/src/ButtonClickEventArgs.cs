using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Event args passed to the ButtonClick event.
	/// </summary>
	public class ButtonClickEventArgs : EventArgs, IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of ButtonClickEventArgs class.
		/// </summary>
		public ButtonClickEventArgs() : this(new Infragistics.Controls.Inputs.Implementation.ButtonClickEventArgs())
		{
		}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Links this wrapper and the implementation both ways, so either object can be reached
		/// from the other.
		/// </summary>
		internal ButtonClickEventArgs(Infragistics.Controls.Inputs.Implementation.ButtonClickEventArgs impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			
			// Implementations that do not raise PropertyChanged simply get no forwarding.
			INotifyPropertyChanged notifyImpl = _implementation as INotifyPropertyChanged;
			if (null != notifyImpl)
				notifyImpl.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		
		internal Infragistics.Controls.Inputs.Implementation.ButtonClickEventArgs Implementation { get { return _implementation; } }

		internal readonly Infragistics.Controls.Inputs.Implementation.ButtonClickEventArgs _implementation;
		#endregion //Internal

		#region IWidgetExternalObject members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //IWidgetExternalObject members

		#region OnImplementationPropertyChanged
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// Suppresses the echo of a change this wrapper started itself through
			// SetInnerProperty. For example, while "Foo" is being set, a PropertyChanged for "Foo"
			// is dropped and any other name still forwards.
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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ButtonClickEventArgs
		{
			// The previous name is saved and restored rather than cleared, so a nested
			// SetInnerProperty on a second property leaves the outer suppression intact once it
			// returns.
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
