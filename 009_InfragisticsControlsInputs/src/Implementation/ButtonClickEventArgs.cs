/*
 * Internal event arguments for a button click, paired with a public wrapper of the same name that
 * is built around this instance when the interface property is read.
 */
using System;
using System.Runtime.CompilerServices;
namespace Infragistics.Controls.Inputs.Implementation {
    [UwpWidget]
    [WpfWidget]
    [BlazorIgnore]
    [XamWidget]
    internal class ButtonClickEventArgs : EventArgs, IWidgetInternalObject {
        internal Infragistics.Controls.Inputs.ButtonClickEventArgs ExternalObject;

        /// <summary>
        /// Virtual, so a derived class can return a different wrapper.
        /// </summary>
        internal virtual Infragistics.Controls.Inputs.ButtonClickEventArgs CreateExternalObject() {
            Infragistics.Controls.Inputs.ButtonClickEventArgs externalObject = new Infragistics.Controls.Inputs.ButtonClickEventArgs(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }

        object IWidgetInternalObject.ExternalObject {
            get {
                // Uses the stored wrapper when set; otherwise builds one here.
                return ExternalObject ?? CreateExternalObject();
            }
        }

        public ButtonClickEventArgs() {
        }
    }
}
