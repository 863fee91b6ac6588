using System.Runtime.CompilerServices;

#line 1 "MultiSliderThumbRangePosition.mc"

namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// Chooses which thumb of a range stays fixed while the other is clamped against it.
    /// PinnedLower is the default value zero.
    /// </summary>
    [Widget]
    internal enum MultiSliderThumbRangePosition
    {
        /// <summary>
        /// When the lower thumb value is first, the higher thumb value is locked/clamped to the lower thumb value.
        /// </summary>
        PinnedLower,
        /// <summary>
        /// When the higher thumb value is first, the lower thumb value is locked/clamped to the higher thumb value.
        /// </summary>
        PinnedHigher,
    }
}
