using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Event arguments of the PanelClosed event
	/// </summary>
	public class ColorEditorPanelClosedEventArgs : IWidgetExternalObject
	{
		#region Constructor
		
		/// <summary>
		/// Creates an instance of ColorEditorPanelClosedEventArgs class.
		/// </summary>
		public ColorEditorPanelClosedEventArgs() : this(new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelClosedEventArgs()){}
		#endregion //Constructor


		#region Internal

		/// <summary>
		/// Links the wrapper and the implementation in both directions. Unlike its siblings, this
		/// class does not derive from EventArgs.
		/// </summary>
		internal ColorEditorPanelClosedEventArgs(Infragistics.Controls.Inputs.Implementation.ColorEditorPanelClosedEventArgs impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			
			INotifyPropertyChanged notifyImpl = _implementation as INotifyPropertyChanged;
			if (null != notifyImpl)
				notifyImpl.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		
		internal Infragistics.Controls.Inputs.Implementation.ColorEditorPanelClosedEventArgs Implementation { get { return _implementation; } }

		internal readonly Infragistics.Controls.Inputs.Implementation.ColorEditorPanelClosedEventArgs _implementation;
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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ColorEditorPanelClosedEventArgs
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
