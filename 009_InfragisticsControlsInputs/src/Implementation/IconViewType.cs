using System.Runtime.CompilerServices;

#line 1 "IconViewType.mc"


namespace Infragistics.Controls.Inputs.Implementation
{
    #region IconViewType

    /// <summary>
    /// Lists the ways an icon can be supplied. None is last, so adding a member before it shifts
    /// the numeric value of None and any stored ordinals.
    /// </summary>
    internal enum IconViewType
    {
        /// <summary>
        /// The SVG
        /// </summary>
        SVG,

        /// <summary>
        /// The SVGPath
        /// </summary>
        SVGPath,

        /// <summary>
        /// The SVGPaths
        /// </summary>
        SVGPaths,

        /// <summary>
        /// The DataURL
        /// </summary>
        DataURL,

        /// <summary>
        /// The Source
        /// </summary>
        Source,

        /// <summary>
        /// The None
        /// </summary>
        None,
    }

    #endregion // IconViewType
}

#line 1 "IconViewType.cs"
