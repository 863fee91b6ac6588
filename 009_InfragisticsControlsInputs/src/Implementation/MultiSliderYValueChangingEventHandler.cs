/*
 * Declares the handler signature for Y value changing events, receiving sender and
 * MultiSliderYValueChangingEventArgs.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    [Widget]
    internal delegate void MultiSliderYValueChangingEventHandler(object sender, MultiSliderYValueChangingEventArgs args);
}
