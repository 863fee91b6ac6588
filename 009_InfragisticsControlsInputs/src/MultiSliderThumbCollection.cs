/*
 * Presents the thumbs of a multi slider as an observable list of public MultiSliderThumb wrappers
 * backed by an implementation thumb collection. An adapter given to the base class converts
 * implementation thumbs to their wrappers when items are read and converts wrappers back when
 * items are stored. The underlying collection therefore holds implementation thumbs while callers
 * see wrappers. The constructor links the implementation back to this collection.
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
    public class MultiSliderThumbCollection : ObservableCollectionWrapper<MultiSliderThumb>, IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="MultiSliderThumbCollection"/> class. 
/// </summary>
        public MultiSliderThumbCollection()
            : this(new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbCollection())
        {
        }

        
        /// <summary>
        /// Readonly and shared with the base adapter, which wraps the same instance.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.MultiSliderThumbCollection _implementation;

        protected string _innerPropertyBeingSet;

        /// <summary>
        /// ToExternalObject maps outgoing items and FromExternalObject maps incoming ones. Each
        /// cast throws if an item maps to an object of another type.
        /// </summary>
        internal MultiSliderThumbCollection(Infragistics.Controls.Inputs.Implementation.MultiSliderThumbCollection impl) : base(new AdapterNotifyCollection<MultiSliderThumb, Infragistics.Controls.Inputs.Implementation.MultiSliderThumb>(impl, (Infragistics.Controls.Inputs.Implementation.MultiSliderThumb zz) =>
        {
            return (MultiSliderThumb)(zz.ToExternalObject());
        }, (MultiSliderThumb zz) =>
        {
            return (Infragistics.Controls.Inputs.Implementation.MultiSliderThumb)(zz.FromExternalObject());
        }))
        {
            _implementation = impl;
            // Runs after the base constructor has received impl, so the adapter already wraps it
            // when the back link is set.
            _implementation.ExternalObject = this;
        }
        
        internal Infragistics.Controls.Inputs.Implementation.MultiSliderThumbCollection Implementation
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
        /// While setter runs, notifications named propertyName are ignored. The previous name is
        /// restored in finally, so nested calls and exceptions leave the filter as it was.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : MultiSliderThumbCollection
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
    }
}
