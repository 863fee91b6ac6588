/*
 * Wraps an inner InputGroupItem implementation in a WPF ContentControl and keeps the two in sync
 * in both directions. A dependency property change calls SetInnerProperty, which writes the value
 * into the implementation and records the property name while doing so. The implementation's
 * PropertyChanged arrives in OnImplementation_PropertyChangedImpl, which drops the echo for that
 * recorded name and passes any other name to OnImplementation_PropertyChanged. That method copies
 * the implementation value back with SetCurrentValue and then raises this wrapper's own
 * PropertyChanged. Subclasses override it to mirror their own properties and call the base for
 * Name.
 */
using Infragistics.Controls.Inputs.Implementation;
using System;
using System.Windows;
using Infragistics.Controls.Inputs.ExportData;
using System.ComponentModel;
using System.Windows.Controls;
using Infragistics.Controls.Inputs.Serialization.Json;
using System.Windows.Markup;
using Infragistics.Controls.Inputs.Serialization;
using Infragistics.Controls.Theming.Implementation;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Represents an abstract <see cref="InputGroup"/> item.
    /// </summary>
    public abstract class XamInputGroupItem : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// Assigned once in the constructor; every property getter and setter in the wrappers reads
        /// and writes through this object.
        /// </summary>
        internal readonly InputGroupItem _implementation;

        internal XamInputGroupItem(InputGroupItem impl)
        {
            _implementation = impl;
            // Gives the implementation a back-reference to this wrapper, the reverse of
            // IWidgetExternalObject.InternalObject.
            _implementation.ExternalObject = this;

            // The subscription is conditional: if the implementation does not implement
            // INotifyPropertyChanged, changes made inside it never reach the dependency
            // properties.
            var ipc = _implementation as INotifyPropertyChanged;
            if (null != ipc)
            {
                ipc.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
            }
        }

        internal InputGroupItem Implementation { get { return this._implementation; } }

        object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        #region Properties

        #region Name

        /// <summary>
        /// Gets or sets a string identifying this item for easy access by name
        /// </summary>
        /// <seealso cref="Name"/>
        /// <seealso cref="NameProperty"/>
        public static readonly DependencyProperty NameProperty = DependencyPropertyUtilities.Register("Name",
            typeof(string),
            typeof(XamInputGroupItem),
            null, (d, e) =>
            {
                // Runs only when the Name value actually changes. Wrapping the setter in
                // SetInnerProperty with "Name" suppresses the implementation's matching
                // notification, so the value is not copied straight back.
                SetInnerProperty((XamInputGroupItem)d, e.NewValue, (c, v) => { c.Implementation.Name = (string)v; }, "Name");
            }
            );

        /// <summary>
        /// Gets or sets a string identifying this item for easy access by name
        /// </summary>
        /// <seealso cref="Name"/>
        /// <seealso cref="NameProperty"/>
        public string Name
        {
            get { return (string)this.GetValue(NameProperty); }
            set { this.SetValue(NameProperty, value); }
        }

        #endregion Name

        #endregion Properties

        #region Methods

        /// <summary>
        /// Null when no wrapper-to-implementation write is in progress. Otherwise it holds the name
        /// being written, and a notification with that name is treated as an echo.
        /// </summary>
        protected string _innerPropertyBeingSet;
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // Example: while the Name callback is writing, this holds "Name", so a "Name"
            // notification is dropped. A notification for any other property raised by the same
            // setter still passes through.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
                return;

            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {

            #region Name
            // A null or empty name means every property may have changed, so Name is refreshed
            // along with the specific "Name" case.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.SetCurrentValue(XamInputGroupItem.NameProperty, this.Implementation.Name);
            }
            else if (propertyName == "Name")
            {
                this.SetCurrentValue(XamInputGroupItem.NameProperty, this.Implementation.Name);
            }
            #endregion Name

            #region make sure that a change notification is also raised
            // An empty name is passed on as "" so that listeners also treat it as a change to all
            // properties.
            if (string.IsNullOrEmpty(propertyName))
                this.OnPropertyChanged("");

            else if (propertyName == "Name")
                this.OnPropertyChanged(propertyName);

            #endregion
        }

        /// <summary>
        /// The previous name is saved and restored in finally, not reset to null. A nested
        /// SetInnerProperty call from inside a setter therefore leaves the outer suppression in
        /// place, and an exception in the setter cannot leave a name stuck that would block later
        /// notifications.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
            where T : XamInputGroupItem
        {
            var prevPropertyName = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;

            try
            {
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = prevPropertyName;
            }
        }

        #endregion

        #region Events

        #region PropertyChanged
        /// <summary>
        /// Backing delegate for the explicit add/remove accessors; OnPropertyChanged reads it to
        /// raise the event.
        /// </summary>
        PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            add { this._propertyChanged += value; }
            remove { this._propertyChanged -= value; }
        }

        /// <summary>
        /// Called when <see cref="PropertyChanged"/> is raised. Raises the PropertyChanged event for the given property name.
        /// </summary>
        /// <param name="propertyName">The name of the property that changed.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copies the delegate to a local so a handler removed between the null check and the
            // call cannot cause a null invocation.
            var handler = this._propertyChanged;
            if (null != handler)
            {
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }
        #endregion //PropertyChanged

        #endregion //Events

    }

}
