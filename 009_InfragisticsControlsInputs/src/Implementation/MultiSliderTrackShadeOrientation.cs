using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// Orientation options of the Track shade Visual.
    /// </summary>
    internal enum MultiSliderTrackShadeOrientation
    {
        /// <summary>
        /// Lower and Higher name the side of the thumb that is shaded, per axis.
        /// </summary>
        HorizontalLower,

        HorizontalHigher,

        VerticalLower,

        VerticalHigher
    }
}
