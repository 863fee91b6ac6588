/*
 * Wraps the arguments for a pending change to a multi slider thumb's value, exposing the thumb
 * involved and the new value, both read-only. Each read goes to the paired implementation object,
 * and the thumb is returned as its public wrapper. The constructor links the implementation back
 * to this object and subscribes to its property changes when it raises them. Those changes pass a
 * filter for the name SetInnerProperty is setting before reaching an empty overridable hook.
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
    public class MultiSliderThumbValueChangingEventArgs : IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="MultiSliderThumbValueChangingEventArgs"/> class. 
/// </summary>
        public MultiSliderThumbValueChangingEventArgs()
            : this(new Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs())
        {
        }

        
        /// <summary>
        /// The only storage behind Thumb and Value.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs _implementation;

        protected string _innerPropertyBeingSet;

        internal MultiSliderThumbValueChangingEventArgs(Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs impl)
        {
            _implementation = impl;
            // The back link lets code that holds only the implementation reach this wrapper.
            _implementation.ExternalObject = this;
            System.ComponentModel.INotifyPropertyChanged inpc = _implementation as System.ComponentModel.INotifyPropertyChanged;
            // The subscription is skipped when the implementation does not raise property changes.
            if (inpc != null)
            {
                inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
        }
        
        internal Infragistics.Controls.Inputs.Implementation.MultiSliderThumbValueChangingEventArgs Implementation
        {
            get
            {
                return _implementation;
            }
        }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

/// <summary>
/// Gets the thumb being changed.
/// </summary>
        public Infragistics.Controls.Inputs.MultiSliderThumb Thumb
        {
            get
            {
                // Reads Implementation.Thumb with no null check, so a thumb must be set on the
                // implementation before this property is read.
                return (Infragistics.Controls.Inputs.MultiSliderThumb)(this.Implementation.Thumb.ToExternalObject());
            }
        }

/// <summary>
/// Gets the value being changed to.
/// </summary>
        public double Value
        {
            get
            {
                return this.Implementation.Value;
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
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : MultiSliderThumbValueChangingEventArgs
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
