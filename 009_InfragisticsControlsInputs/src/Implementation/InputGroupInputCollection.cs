/*
 * Holds InputGroupItem objects in an observable collection that raises CollectionResetting just
 * before it is cleared, and builds on demand a public wrapper object exposed through
 * IWidgetInternalObject.
 */
using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// A collection of <see cref="InputGroupItem"/>
    /// </summary>
	[System.Runtime.CompilerServices.WidgetAttribute()]
	[System.Runtime.CompilerServices.BlazorIgnoreAttribute()]
	[System.Runtime.CompilerServices.TSWidgetAttribute("XInputGroupInputCollection")]
	[System.Runtime.CompilerServices.JsonAPIWidgetAttribute("InputGroupInputCollection")]
	[System.Runtime.CompilerServices.TSClientNameAttribute("XInputGroupInputCollection", AllowObfuscation=true)]
    internal class InputGroupInputCollection : ObservableCollection<InputGroupItem>, IWidgetInternalObject
    {
		internal Infragistics.Controls.Inputs.InputGroupInputCollection ExternalObject;
		
		/// <summary>
		/// Virtual, so a subclass can build a different wrapper; it passes itself in so the wrapper
		/// is tied to this collection.
		/// </summary>
		internal virtual Infragistics.Controls.Inputs.InputGroupInputCollection CreateExternalObject()
		{
			var newExternalObject = new Infragistics.Controls.Inputs.InputGroupInputCollection(this); 
			newExternalObject.OnImplementation_PropertyChanged(string.Empty);
			return newExternalObject;
		}
		object IWidgetInternalObject.ExternalObject
		{
			get { return ExternalObject ?? CreateExternalObject(); }
		}

        /// <summary>
        /// Occurs before the <see cref="ObservableCollection{T}"/> is reset.
        /// </summary>
        public event EventHandler<EventArgs> CollectionResetting;

        /// <summary>
        /// Removes all items from the collection.
        /// </summary>
        protected override void ClearItems()
        {
            // With no subscribers the event field is null, so invoking it without this check would
            // throw.
            if (this.CollectionResetting != null)
            {
                // Raised before the base clear, so handlers still see every item; handlers get
                // null instead of EventArgs.
                this.CollectionResetting(this, null);
            }

            // The base call removes the items and then raises a Reset CollectionChanged
            // notification.
            base.ClearItems();
        }
    }
}
