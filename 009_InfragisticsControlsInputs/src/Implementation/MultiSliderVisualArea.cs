/*
 * Names three slider parts (thumb, range thumb, bar), plus None for no part.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
    internal enum MultiSliderVisualArea
    {
        Thumb,

        RangeThumb,

        Bar,

        None,
    }
}
