/*
 * Exposes a read-only public view of an input change, where each property reads straight through
 * to a paired implementation object that the constructor either creates or receives. The
 * constructor links the two objects in both directions. When the implementation raises property
 * changes, they pass through a filter that drops the name SetInnerProperty is currently writing,
 * then reach an overridable hook that does nothing here.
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
    public class InputChangeEventArgs : System.EventArgs, IWidgetExternalObject
    {/// <summary>
/// Initializes a new instance of the <see cref="InputChangeEventArgs"/> class. 
/// </summary>
        public InputChangeEventArgs()
            : this(new Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs())
        {
        }

        
        /// <summary>
        /// Set once in the constructor and shared with the implementation, whose ExternalObject
        /// points back at this wrapper.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs _implementation;

        /// <summary>
        /// Name of the property SetInnerProperty is writing at this moment, or null when no such
        /// write is under way.
        /// </summary>
        protected string _innerPropertyBeingSet;

        internal InputChangeEventArgs(Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs impl)
        {
            _implementation = impl;
            // The back link lets code that holds only the implementation reach this wrapper.
            _implementation.ExternalObject = this;
            System.ComponentModel.INotifyPropertyChanged inpc = _implementation as System.ComponentModel.INotifyPropertyChanged;
            // The subscription is made only when the implementation type raises property changes;
            // otherwise the filter below is never called.
            if (inpc != null)
            {
                inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
        }
        
        internal Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs Implementation
        {
            get
            {
                return _implementation;
            }
        }

/// <summary>
/// Gets a value indicating whether or not the change is in the process of composition.
/// </summary>
        public bool IsCompositionInProgress
        {
            get
            {
                return this.Implementation.IsCompositionInProgress;
            }
        }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

/// <summary>
/// Gets the current, user provided value. This is the text or other user input.
/// </summary>
        public string Value
        {
            get
            {
                return this.Implementation.Value;
            }
        }

        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // This is plain equality, so when no inner set is in progress (null), a notification
            // whose name is also null is dropped as well.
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
        /// Marks propertyName as being set while setter runs, so notifications for that name coming
        /// back from the implementation are ignored. For example, SetInnerProperty(d, v, s,
        /// "Value") keeps d's filter at "Value" only while s executes.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : InputChangeEventArgs
        {
            string old = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            
            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Restores the earlier name rather than null, so a nested call for another
                // property puts the outer name back, and an exception from setter still clears the
                // mark.
                d._innerPropertyBeingSet = old;
            }
        }
    }
}
