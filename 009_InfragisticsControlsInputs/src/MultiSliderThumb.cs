/*
 * Represents one thumb of a multi slider as a public object that reads and writes its range, its
 * place in that range and its value through a paired implementation thumb. Changes the
 * implementation reports pass through a filter that skips the name SetInnerProperty is setting.
 * They then reach a hook that raises this object's PropertyChanged for the three exposed
 * properties or for a blank name. PropertyUpdated is forwarded separately and subscribes to the
 * implementation only while this object has handlers. Push hands the move to the implementation
 * and returns its result.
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
    public class MultiSliderThumb : INotifyPropertyChanged, IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="MultiSliderThumb"/> class. 
/// </summary>
        public MultiSliderThumb()
            : this(new Infragistics.Controls.Inputs.Implementation.MultiSliderThumb())
        {
        }

        
        /// <summary>
        /// Set once in the constructor. All properties, Push and both events read from this
        /// instance.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.MultiSliderThumb _implementation;

        /// <summary>
        /// Name of the property SetInnerProperty is writing, or null when none is being written.
        /// </summary>
        protected string _innerPropertyBeingSet;

        internal MultiSliderThumb(Infragistics.Controls.Inputs.Implementation.MultiSliderThumb impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;
            // No cast is needed because the implementation type itself implements
            // INotifyPropertyChanged, so the constructor always subscribes.
            System.ComponentModel.INotifyPropertyChanged inpc = _implementation;
            if (inpc != null)
            {
                inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
        }
        
        internal Infragistics.Controls.Inputs.Implementation.MultiSliderThumb Implementation
        {
            get
            {
                return _implementation;
            }
        }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

/// <summary>
/// Gets/sets the track thumb range to which this thumb belongs.
/// </summary>
        [System.Runtime.CompilerServices.JsonAPITreatAsRefAttribute()]
        public Infragistics.Controls.Inputs.MultiSliderTrackThumbRange Range
        {
            get
            {
                // Returns the wrapper already linked to the implementation range, so callers see
                // the same range instance each time. Null if the thumb has no range.
                return this.Implementation.Range == null ? null : (Infragistics.Controls.Inputs.MultiSliderTrackThumbRange)(this.Implementation.Range.ToExternalObject());
            }
            set
            {
                // Assigning null clears the range.
                this.Implementation.Range = value == null ? null : (Infragistics.Controls.Inputs.Implementation.MultiSliderTrackThumbRange)(value.FromExternalObject());
            }
        }

/// <summary>
/// Gets/sets the position of the thumb within the range.
/// </summary>
        public Infragistics.Controls.Inputs.MultiSliderThumbRangePosition RangePosition
        {
            get
            {
                // The cast between the two enum types maps by numeric value, so each public member
                // must share its number with the implementation member it stands for; the setter
                // relies on the same mapping.
                return (Infragistics.Controls.Inputs.MultiSliderThumbRangePosition)this.Implementation.RangePosition;
            }
            set
            {
                this.Implementation.RangePosition = (Infragistics.Controls.Inputs.Implementation.MultiSliderThumbRangePosition)value;
            }
        }

/// <summary>
/// Gets/sets the value of the thumb.
/// </summary>
        public double Value
        {
            get
            {
                return this.Implementation.Value;
            }
            set
            {
                // Stored only in the implementation. If the implementation reports the change, it
                // returns through the filter below and raises PropertyChanged for "Value".
                this.Implementation.Value = value;
            }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // The null check lets a notification with a null name through when nothing is being
            // set, and the hook then raises it under a blank name.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name is passed on as an empty string, which WPF binding treats as
            // all properties having changed.
            if (string.IsNullOrEmpty(propertyName))
            {
                OnPropertyChanged("");
                return;
            }
            // Only the three names this wrapper exposes are re-raised; any other name from the
            // implementation is dropped.
            switch (propertyName)
            {
                case "Range":
    case "RangePosition":
    case "Value":
    
                    OnPropertyChanged(propertyName);
                    break;
            }

        }

/// <summary>
/// Pushes this thumb by the specified amount.
/// </summary>
/// <param name="amount">
/// The amount by which to push the thumb.
/// </param>
/// <returns>
/// The amount the thumb has been pushed by.
/// </returns>
        public double Push(double amount)
        {
            // Delegates entirely to the implementation, and this wrapper adds no checks on amount.
            return this.Implementation.Push(amount);
        }
        
        
        /// <summary>
        /// While setter runs, notifications named propertyName are ignored. The previous name is
        /// restored in finally, so nested calls and exceptions leave the filter as it was.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : MultiSliderThumb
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
        
        
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copied to a local so a handler removed between the check and the call cannot cause a
            // null invoke.
            PropertyChangedEventHandler handler = _propertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }
        private PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Plain add and remove. Unlike PropertyUpdated, this event needs no hookup here because
        /// the constructor already subscribes to the implementation's changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged { add { _propertyChanged += value; } remove { _propertyChanged -= value; } }

        /// <summary>
        /// Attached to the implementation's event. It passes the same arguments on, with this
        /// wrapper as the sender.
        /// </summary>
        private void OnPropertyUpdated(object sender, PropertyUpdatedEventArgs e)
        {
            this.OnPropertyUpdated(e);
        }
        /// <summary>
        /// Raises the <see cref="PropertyUpdated"/> event.
        /// </summary>
        /// <param name="e">Arguments for the event.</param>
        protected virtual void OnPropertyUpdated(PropertyUpdatedEventArgs e)
        {
            PropertyUpdatedEventHandler handler = _propertyUpdated;
            if (handler != null)
                handler(this, e);
        }
        private PropertyUpdatedEventHandler _propertyUpdated;
        /// <summary>
        /// The first handler added subscribes to the implementation, and removing the last one
        /// unsubscribes. A new delegate for the same method and target compares equal, so the
        /// remove undoes the add.
        /// </summary>
        public event PropertyUpdatedEventHandler PropertyUpdated { add { PropertyUpdatedEventHandler oldValue = _propertyUpdated; _propertyUpdated += value; if (_propertyUpdated != null && oldValue == null) { this.Implementation.PropertyUpdated += new PropertyUpdatedEventHandler(this.OnPropertyUpdated); } } remove { PropertyUpdatedEventHandler oldValue = _propertyUpdated; _propertyUpdated -= value; if (_propertyUpdated == null && oldValue != null) { this.Implementation.PropertyUpdated -= new PropertyUpdatedEventHandler(this.OnPropertyUpdated); } } }
    }
}
