/*
 * Declares the handler signature for input change events, receiving the sender and an
 * InputChangeEventArgs.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    [WpfWidget]
    [UwpWidget]
    [XamWidget]
    internal delegate void InputChangeEventHandler(object sender, InputChangeEventArgs args);
}
