/*
 * Bundles a hit-test result for a multi slider: the visual area that was hit and the thumb and
 * track thumb range involved. It is a plain holder with settable properties and no logic of its
 * own.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
    /// <summary>
    /// Hit info.
    /// </summary>
    internal class MultiSliderHitInfo
    {
        #region Properties


        #region HitArea
        public MultiSliderVisualArea HitArea
        {
            get;
            set;
        }
        #endregion //HitArea

        #region HitThumb
        public MultiSliderThumb HitThumb
        {
            get;
            set;
        }
        #endregion //HitThumb

        #region HitRange
        public MultiSliderTrackThumbRange HitRange
        {
            get;
            set;
        }
        #endregion //HitRange

        #endregion //Properties

    }
}
