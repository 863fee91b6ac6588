/*
 * Wraps the arguments for resolving a multi slider tooltip value, exposing a position and a value
 * that handlers can both read and replace. Neither property keeps its own copy; reads and writes
 * go straight to the paired implementation object. As in the sibling wrappers, the constructor
 * links the implementation back to this object and listens for its property changes when it raises
 * them. Changes for the name SetInnerProperty is setting are filtered out before an empty
 * overridable hook is called. Unlike InputChangeEventArgs, this class does not derive from
 * EventArgs.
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
    public class MultiSliderResolvingToolTipValueEventArgs : IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="MultiSliderResolvingToolTipValueEventArgs"/> class. 
/// </summary>
        public MultiSliderResolvingToolTipValueEventArgs()
            : this(new Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventArgs())
        {
        }

        
        /// <summary>
        /// The only storage for Position and Value; this wrapper holds no copies of its own.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventArgs _implementation;

        protected string _innerPropertyBeingSet;

        internal MultiSliderResolvingToolTipValueEventArgs(Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventArgs impl)
        {
            _implementation = impl;
            // The back link lets code that holds only the implementation reach this wrapper.
            _implementation.ExternalObject = this;
            System.ComponentModel.INotifyPropertyChanged inpc = _implementation as System.ComponentModel.INotifyPropertyChanged;
            // The as cast yields null when the implementation does not raise property changes, and
            // the subscription is then skipped.
            if (inpc != null)
            {
                inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
        }
        
        internal Infragistics.Controls.Inputs.Implementation.MultiSliderResolvingToolTipValueEventArgs Implementation
        {
            get
            {
                return _implementation;
            }
        }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

/// <summary>
/// Gets/sets the virtual position of the tooltip.
/// </summary>
        public double Position
        {
            get
            {
                return this.Implementation.Position;
            }
            set
            {
                // Written only to the implementation, so any code reading the implementation
                // afterwards sees the new position.
                this.Implementation.Position = value;
            }
        }

/// <summary>
/// Gets/sets the value of the tooltip.
/// </summary>
        public object Value
        {
            get
            {
                return this.Implementation.Value;
            }
            set
            {
                // Accepts any object, including null, and performs no conversion in this wrapper.
                this.Implementation.Value = value;
            }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // With no inner set in progress (null), a notification whose name is also null matches
            // and is dropped.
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
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : MultiSliderResolvingToolTipValueEventArgs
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
