/*
 * Declares the handler signature through which subscribers receive a
 * MultiSliderResolvingToolTipValueEventArgs along with the sender.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    [Widget]
    [DontObfuscate]
    internal delegate void MultiSliderResolvingToolTipValueEventHandler(object sender, MultiSliderResolvingToolTipValueEventArgs args);
}
