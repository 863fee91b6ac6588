/*
 * Represents the span between a lower and a higher thumb on a multi slider track. It exposes both
 * thumbs plus a position, a width and minimum and maximum widths, all read and written through a
 * paired implementation range. Thumbs cross the boundary as wrappers: getters map implementation
 * thumbs out with ToExternalObject, and setters map wrappers in with FromExternalObject.
 * Implementation property changes are filtered against the name SetInnerProperty is setting. The
 * remaining changes are raised as this object's PropertyChanged when they name one of the six
 * exposed properties, or are raised under a blank name.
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
    public class MultiSliderTrackThumbRange : INotifyPropertyChanged, IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="MultiSliderTrackThumbRange"/> class. 
/// </summary>
        public MultiSliderTrackThumbRange()
            : this(new Infragistics.Controls.Inputs.Implementation.MultiSliderTrackThumbRange())
        {
        }

        
        /// <summary>
        /// Set once in the constructor. All properties read and write this instance.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.MultiSliderTrackThumbRange _implementation;

        /// <summary>
        /// Name of the property SetInnerProperty is writing, or null when none is being written.
        /// </summary>
        protected string _innerPropertyBeingSet;

        internal MultiSliderTrackThumbRange(Infragistics.Controls.Inputs.Implementation.MultiSliderTrackThumbRange impl)
        {
            _implementation = impl;
            // The back link lets code that holds only the implementation reach this wrapper.
            _implementation.ExternalObject = this;
            // No cast is needed because the implementation type implements INotifyPropertyChanged,
            // so the constructor always subscribes.
            System.ComponentModel.INotifyPropertyChanged inpc = _implementation;
            if (inpc != null)
            {
                inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
        }

/// <summary>
/// Gets/sets the thumb that is positioned higher on the track.
/// </summary>
        public Infragistics.Controls.Inputs.MultiSliderThumb HigherThumb
        {
            get
            {
                // Returns the thumb's linked wrapper; null if no higher thumb is set.
                return this.Implementation.HigherThumb == null ? null : (Infragistics.Controls.Inputs.MultiSliderThumb)(this.Implementation.HigherThumb.ToExternalObject());
            }
            set
            {
                // Assigning null clears the thumb; the same holds for LowerThumb.
                this.Implementation.HigherThumb = value == null ? null : (Infragistics.Controls.Inputs.Implementation.MultiSliderThumb)(value.FromExternalObject());
            }
        }
        internal Infragistics.Controls.Inputs.Implementation.MultiSliderTrackThumbRange Implementation
        {
            get
            {
                return _implementation;
            }
        }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

/// <summary>
/// Gets/sets the thumb that is positioned lower on the track.
/// </summary>
        public Infragistics.Controls.Inputs.MultiSliderThumb LowerThumb
        {
            get
            {
                return this.Implementation.LowerThumb == null ? null : (Infragistics.Controls.Inputs.MultiSliderThumb)(this.Implementation.LowerThumb.ToExternalObject());
            }
            set
            {
                this.Implementation.LowerThumb = value == null ? null : (Infragistics.Controls.Inputs.Implementation.MultiSliderThumb)(value.FromExternalObject());
            }
        }

/// <summary>
/// Gets/sets the maximum width of the range.
/// </summary>
        public double MaxWidth
        {
            get
            {
                return this.Implementation.MaxWidth;
            }
            set
            {
                // Passed through as given. This wrapper enforces no order between MinWidth, Width
                // and MaxWidth.
                this.Implementation.MaxWidth = value;
            }
        }

/// <summary>
/// Gets/sets the minimum width of the range.
/// </summary>
        public double MinWidth
        {
            get
            {
                return this.Implementation.MinWidth;
            }
            set
            {
                // Passed through unchecked. A minimum above MaxWidth is not rejected here.
                this.Implementation.MinWidth = value;
            }
        }

/// <summary>
/// Gets/sets the position of the range.
/// </summary>
        public double Position
        {
            get
            {
                return this.Implementation.Position;
            }
            set
            {
                // Written only to the implementation. If the implementation reports the change,
                // PropertyChanged fires for "Position".
                this.Implementation.Position = value;
            }
        }

/// <summary>
/// Gets/sets the width of the range.
/// </summary>
        public double Width
        {
            get
            {
                return this.Implementation.Width;
            }
            set
            {
                // Written only to the implementation. A width outside MinWidth and MaxWidth is not
                // adjusted in this wrapper.
                this.Implementation.Width = value;
            }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // The null check lets a notification with a null name through when nothing is being
            // set, and the hook turns it into a blank-name change.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name becomes an empty string, which WPF binding reads as all
            // properties having changed.
            if (string.IsNullOrEmpty(propertyName))
            {
                OnPropertyChanged("");
                return;
            }
            // Only the six names this wrapper exposes are re-raised; other names from the
            // implementation are dropped.
            switch (propertyName)
            {
                case "HigherThumb":
    case "LowerThumb":
    case "MaxWidth":
    case "MinWidth":
    case "Position":
    case "Width":
    
                    OnPropertyChanged(propertyName);
                    break;
            }

        }
        /// <summary>
        /// While setter runs, notifications named propertyName are ignored. The previous name is
        /// restored in finally, so nested calls and exceptions leave the filter as it was.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : MultiSliderTrackThumbRange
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
        /// Plain add and remove, because the constructor already subscribes to the implementation's
        /// changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged { add { _propertyChanged += value; } remove { _propertyChanged -= value; } }
    }
}
