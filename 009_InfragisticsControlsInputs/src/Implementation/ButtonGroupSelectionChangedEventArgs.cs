/*
 * Carries selection-change data for a button group and, through the widget interface, supplies a
 * public event-args wrapper built around this instance.
 */
using System;
using System.Windows;
using Infragistics.Controls.Inputs;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Event arguments for a change of the selection in a button group.
	/// </summary>
	[XamWidget()]
	[WpfWidget()]
	[UwpWidget()]
	[BlazorIgnore]
	internal class ButtonGroupSelectionChangedEventArgs : System.EventArgs, IWidgetInternalObject
	{
		internal Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventArgs ExternalObject;

		/// <summary>
		/// Builds the public wrapper around this instance and primes it before returning; virtual
		/// so subclasses can supply their own.
		/// </summary>
		internal virtual Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventArgs CreateExternalObject()
		{
			Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventArgs btns = new Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventArgs(this);
            btns.OnImplementation_PropertyChanged(string.Empty);
			return btns;
		}

		/// <summary>
		/// Returns the stored wrapper when set, otherwise a newly created one; this getter itself
		/// never assigns the field.
		/// </summary>
		object IWidgetInternalObject.ExternalObject	{
			get {
				return
					this.ExternalObject
					??
					this.CreateExternalObject();
			}
		}
	}
}
