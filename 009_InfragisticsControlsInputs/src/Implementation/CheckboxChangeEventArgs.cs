/*
 * Event data carrying a checkbox's checked and indeterminate states, exposed to public code
 * through a wrapper object that is built on demand.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
    using Infragistics.Controls.Inputs;
    using System;
    using System.Runtime.CompilerServices;

    [WpfWidget, XamWidget, UwpWidget, BlazorIgnore]
    internal class CheckboxChangeEventArgs : EventArgs, IWidgetInternalObject
    {
        internal Infragistics.Controls.Inputs.CheckboxChangeEventArgs ExternalObject;

        /// <summary>
        /// Builds a new wrapper around this instance and notifies it once before returning it.
        /// </summary>
        internal virtual Infragistics.Controls.Inputs.CheckboxChangeEventArgs CreateExternalObject()
        {
            Infragistics.Controls.Inputs.CheckboxChangeEventArgs externalObject = new Infragistics.Controls.Inputs.CheckboxChangeEventArgs(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }

        /// <summary>
        /// Returns the stored wrapper when the field is set, otherwise a newly built one.
        /// </summary>
        object IWidgetInternalObject.ExternalObject =>
            (this.ExternalObject ?? this.CreateExternalObject());

        /// <summary>
        /// Both states can only be assigned from inside the assembly, so outside readers see them
        /// as read-only.
        /// </summary>
        public bool IsChecked { get; internal set; }

        public bool IsIndeterminate { get; internal set; }
    }
}
