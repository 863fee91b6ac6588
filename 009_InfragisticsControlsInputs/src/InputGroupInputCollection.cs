/*
 * Presents a collection of input group items as an observable list of public XamInputGroupItem
 * wrappers backed by an implementation collection. The base class receives an adapter that turns
 * each implementation item into its wrapper on the way out and each wrapper back into its
 * implementation item on the way in. Callers therefore work with wrappers while the underlying
 * collection keeps implementation items. CollectionResetting is forwarded from the implementation,
 * and the subscription exists only while at least one handler is attached here.
 */
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Charts;
using Infragistics.Collections;

using Infragistics;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System;

namespace Infragistics.Controls.Inputs
{
    public class InputGroupInputCollection : ObservableCollectionWrapper<XamInputGroupItem>, IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="InputGroupInputCollection"/> class. 
/// </summary>
        public InputGroupInputCollection()
            : this(new Infragistics.Controls.Inputs.Implementation.InputGroupInputCollection())
        {
        }

        
        /// <summary>
        /// Readonly and shared with the base adapter, which wraps the same instance.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.InputGroupInputCollection _implementation;

        protected string _innerPropertyBeingSet;

        /// <summary>
        /// Items read from impl become wrappers through ToExternalObject, and items given to this
        /// collection are unwrapped through FromExternalObject. Either cast throws if an item maps
        /// to an object of another type.
        /// </summary>
        internal InputGroupInputCollection(Infragistics.Controls.Inputs.Implementation.InputGroupInputCollection impl) : base(new AdapterNotifyCollection<XamInputGroupItem, Infragistics.Controls.Inputs.Implementation.InputGroupItem>(impl, (Infragistics.Controls.Inputs.Implementation.InputGroupItem zz) =>
        {
            return (XamInputGroupItem)(zz.ToExternalObject());
        }, (XamInputGroupItem zz) =>
        {
            return (Infragistics.Controls.Inputs.Implementation.InputGroupItem)(zz.FromExternalObject());
        }))
        {
            // Assigned after the base constructor has already received impl. It then links back so
            // the implementation can reach this wrapper.
            _implementation = impl;
            _implementation.ExternalObject = this;
        }
        
        internal Infragistics.Controls.Inputs.Implementation.InputGroupInputCollection Implementation
        {
            get
            {
                return _implementation;
            }
        }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
        }
        /// <summary>
        /// Same suppression helper as in the sibling wrappers: the name is held only while setter
        /// runs, and the previous name comes back in finally.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : InputGroupInputCollection
        {
            string old = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            
            try
            {
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = old;
            }
        }
        
        
        /// <summary>
        /// Handler attached to the implementation's event. It hands the same arguments to the
        /// overridable raiser below, which sends them out with this wrapper as the sender.
        /// </summary>
        private void OnCollectionResetting(object sender, EventArgs e)
        {
            this.OnCollectionResetting(e);
        }
        /// <summary>
        /// Raises the <see cref="CollectionResetting"/> event.
        /// </summary>
        /// <param name="e">Arguments for the event.</param>
        protected virtual void OnCollectionResetting(EventArgs e)
        {
            // Copied to a local first, so a handler removed between the null check and the call
            // cannot leave a null delegate to invoke.
            EventHandler<EventArgs> handler = _collectionResetting;
            if (handler != null)
                handler(this, e);
        }
        private EventHandler<EventArgs> _collectionResetting;

        /// <summary>
        /// Adding the first handler (the field goes from null to non-null) subscribes to the
        /// implementation, and removing the last one unsubscribes. A new delegate to the same
        /// method on the same target compares equal, so the remove matches the add. A handler added
        /// twice and removed once keeps the subscription.
        /// </summary>
        public event EventHandler<EventArgs> CollectionResetting { add { EventHandler<EventArgs> oldValue = _collectionResetting; _collectionResetting += value; if (_collectionResetting != null && oldValue == null) { this.Implementation.CollectionResetting += new EventHandler<EventArgs>(this.OnCollectionResetting); } } remove { EventHandler<EventArgs> oldValue = _collectionResetting; _collectionResetting -= value; if (_collectionResetting == null && oldValue != null) { this.Implementation.CollectionResetting -= new EventHandler<EventArgs>(this.OnCollectionResetting); } } }
    }
}
