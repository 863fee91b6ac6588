using System.Runtime.CompilerServices;
using System.ComponentModel;

namespace Infragistics.Controls.Inputs.Implementation
{
    #region InputGroupDisplayType

    /// <summary>
    /// Defines how the label is displayed in relation to the input.
    /// </summary>

    [Widget]
    [DontHide(DefaultImplementation = true, DefaultValue = "{x:Static inputs:InputShiftType.Line}")]
    internal enum InputGroupDisplayType
    {
        /// <summary>
        /// The label is displayed as a line above the input. The line is displayed horizontally in 
        /// the following orientations depending on the label positioning: left, right, center - top, center, bottom.
        /// </summary>
        Line,

        /// <summary>
        /// The label is displayed at the left side of the input. The line is displayed vertically in
        /// the following orientations depending on the label positioning: left, right, center - top, center, bottom.
        /// </summary>
        Box,

        /// <summary>
        /// The label is displayed shifted inside the input border.
        /// </summary>
        Border,

        /// <summary>
        /// Thee label is collapsed into a magnifying glass icon which is clicked to reveal.
        /// the label text.
        /// </summary>
        Search
    }

    #endregion // InputGroupDisplayType
}
