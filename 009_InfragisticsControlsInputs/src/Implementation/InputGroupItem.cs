using System.Runtime.CompilerServices;
using System.Windows;

using System.ComponentModel;

namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// A visual item abstract class that can be grouped together by an input group.
    /// </summary>
	[System.Runtime.CompilerServices.WidgetAttribute("InputGroupItem")]
	[System.Runtime.CompilerServices.BlazorIgnoreAttribute()]
	[System.Runtime.CompilerServices.TSWidgetAttribute("XInputGroupItem")]
    [System.Runtime.CompilerServices.WidgetElementAttribute()]
    [System.Runtime.CompilerServices.WidgetDependencyPropertyAttribute()]
    [System.Runtime.CompilerServices.XamWrapperAttribute()]
    [System.Runtime.CompilerServices.WpfWidgetAttribute("XamInputGroupItem")]
    [System.Runtime.CompilerServices.UwpWidgetAttribute("XamInputGroupItem")]
	[System.Runtime.CompilerServices.JsonAPIWidgetAttribute("InputGroupItem")]
	[System.Runtime.CompilerServices.TSClientNameAttribute("XInputGroupItem", AllowObfuscation=true)]
	internal abstract class InputGroupItem : IWidgetInternalObject, INotifyPropertyChanged
	{
		internal XamInputGroupItem ExternalObject;
		internal abstract XamInputGroupItem CreateExternalObject();
		
		object IWidgetInternalObject.ExternalObject
		{
			// When ExternalObject is unset, each read calls the abstract factory again and nothing
			// is cached here.
			get { return ExternalObject ?? CreateExternalObject(); }
		}
        #region Public Properties

        #region Name

        internal const string NamePropertyName = "Name";

        private string _name;

        /// <summary>
        /// Gets or sets the Name of a <see cref="InputGroupItem"/>.
        /// </summary>
        public string Name
        {
            get { return this._name; }
            set
            {
                string oldValue = this._name;

                // The field is assigned before the comparison, so handlers that read Name see the
                // new value.
                this._name = value;

                // This is an ordinal string compare. Setting the same text, or null over null,
                // raises nothing.
                if (oldValue != _name)
                {
                    OnPropertyChanged(NamePropertyName, oldValue, value);
                }
            }
        }

        #endregion // public string Name

        #region InputGroup

        internal const string InputGroupPropertyName = "InputGroup";

        private InputGroup _inputGroup;

        internal InputGroup InputGroup
        {
            get { return this._inputGroup; }
            set
            {
                InputGroup oldValue = this._inputGroup;

                this._inputGroup = value;

                // This is a reference comparison. Reassigning the same group raises no
                // notification.
                if (oldValue != _inputGroup)
                {
                    OnPropertyChanged(InputGroupPropertyName, oldValue, value);
                }
            }
        }

        #endregion // InputGroup

        #endregion // Public Properties

        #region Internal Methods

        #region OnPropertyChanged

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Invoked when a property has been changed.
        /// </summary>
        /// <param name="propertyName">Name of the property that was changed</param>
        /// <param name="oldValue">The old value of the property.</param>
        /// <param name="newValue">The new value of the property.</param>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            // The old and new values go only to PropertyUpdatedOverride, because
            // PropertyChangedEventArgs carries just the name.
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }

            // This runs after the PropertyChanged handlers, and it runs even when nobody is
            // subscribed. Subclasses react here without subscribing to their own event.
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// Invoked when a property was updated.
        /// </summary>
        /// <param name="propertyName">The name of the updated property.</param>
        /// <param name="oldValue">The old value.</param>
        /// <param name="newValue">The new value.</param>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
        }

        #endregion OnPropertyChanged

        #endregion // Internal Methods
	}
}
