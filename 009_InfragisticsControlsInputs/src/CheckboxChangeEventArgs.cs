using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Event Args for change event.
	/// </summary>
	public class CheckboxChangeEventArgs : EventArgs, IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of CheckboxChangeEventArgs class.
		/// </summary>
		public CheckboxChangeEventArgs() : this(new Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventArgs()){}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Sets the two-way link between wrapper and implementation, and forwards property changes
		/// only when the implementation raises them.
		/// </summary>
		internal CheckboxChangeEventArgs(Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventArgs impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			
			INotifyPropertyChanged notifyImpl = _implementation as INotifyPropertyChanged;
			if (null != notifyImpl)
				notifyImpl.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		
		internal Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventArgs Implementation { get { return _implementation; } }

		/// <summary>
		/// Reads straight from the implementation on every get, so the value reflects any later
		/// change to it.
		/// </summary>
		public bool IsChecked
		{
			get	{ return this.Implementation.IsChecked; }
		}

		public bool IsIndeterminate
		{
			get	{ return this.Implementation.IsIndeterminate; }
		}

		internal readonly Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventArgs _implementation;
		#endregion //Internal

		#region IWidgetExternalObject members

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //IWidgetExternalObject members

		#region OnImplementationPropertyChanged
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// Changes to the property currently being set through SetInnerProperty are swallowed
			// so they are not reported back as outside changes.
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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : CheckboxChangeEventArgs
		{
			// The previous name is restored rather than nulled, so nesting works, and finally
			// restores it even if the setter throws.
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
