/*
 * Enumerates three slider layouts: horizontal, vertical and two-dimensional.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    [Widget]
    internal enum MultiSliderOrientation
    {
        Horizontal,
        Vertical,

        TwoDimensional,
    }
}
