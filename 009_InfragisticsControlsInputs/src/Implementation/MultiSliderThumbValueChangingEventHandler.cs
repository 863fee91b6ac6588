/*
 * Declares the handler signature for thumb value changing events, receiving sender and
 * MultiSliderThumbValueChangingEventArgs.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    [Widget]
    internal delegate void MultiSliderThumbValueChangingEventHandler(object sender, MultiSliderThumbValueChangingEventArgs args);
}
