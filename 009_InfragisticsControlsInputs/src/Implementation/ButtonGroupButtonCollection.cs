/*
 * Holds a button group's Button items in an observable collection, supplies a public wrapper
 * object through the widget interface, and raises CollectionResetting before a clear empties it.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Container of buttons.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	///	The button group.
	/// </para>
	/// </remarks>
    [TSWidget("XButtonGroupButtonCollection")]
	[TSClientName("XButtonGroupButtonCollection", AllowObfuscation = true)]
	[JsonAPIWidget("ButtonGroupButtonCollection")]
	[Widget]
	[BlazorIgnore]
    internal class ButtonGroupButtonCollection : ObservableCollection<Button>, IWidgetInternalObject
	{
		/// <summary>
		/// Public wrapper for this collection; while null, the interface getter below builds one on
		/// each read.
		/// </summary>
		internal Infragistics.Controls.Inputs.ButtonGroupButtonCollection ExternalObject;

		/// <summary>
		/// Wraps this instance in the public collection type and primes it before returning;
		/// overridable.
		/// </summary>
		internal virtual Infragistics.Controls.Inputs.ButtonGroupButtonCollection CreateExternalObject()
		{
			Infragistics.Controls.Inputs.ButtonGroupButtonCollection btns = new Infragistics.Controls.Inputs.ButtonGroupButtonCollection(this);
            btns.OnImplementation_PropertyChanged(string.Empty);
			return btns;
		}

		object IWidgetInternalObject.ExternalObject	{
			get {
				return
					this.ExternalObject
					??
					this.CreateExternalObject();
			}
		}

		public event EventHandler<EventArgs> CollectionResetting;

		protected override void ClearItems()
		{
			// Raised first, with null arguments, so handlers can still read every button; the base
			// Reset notification lists no removed items.
			if (this.CollectionResetting != null)
				this.CollectionResetting(this, null);
			base.ClearItems();
		}
	}
}
