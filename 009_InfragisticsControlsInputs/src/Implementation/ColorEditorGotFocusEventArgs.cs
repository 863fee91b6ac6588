/*
 * Empty event data for a color editor gaining focus, created by ColorEditor.OnColorEditorGotFocus;
 * it only knows how to produce its public wrapper.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
    using Infragistics.Controls.Inputs;
    using System;
    using System.Runtime.CompilerServices;

    [WpfWidget, XamWidget]
    internal class ColorEditorGotFocusEventArgs : EventArgs, IWidgetInternalObject
    {
        internal Infragistics.Controls.Inputs.ColorEditorGotFocusEventArgs ExternalObject;

        /// <summary>
        /// Each call builds a new wrapper around this instance and notifies it once before
        /// returning it.
        /// </summary>
        internal virtual Infragistics.Controls.Inputs.ColorEditorGotFocusEventArgs CreateExternalObject()
        {
            Infragistics.Controls.Inputs.ColorEditorGotFocusEventArgs externalObject = new Infragistics.Controls.Inputs.ColorEditorGotFocusEventArgs(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }

        /// <summary>
        /// Prefers the stored ExternalObject and otherwise falls back to a newly built wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject =>
            (this.ExternalObject ?? this.CreateExternalObject());
    }
}
