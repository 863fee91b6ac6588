/*
 * Forwards registration to DataToolTipLayerDescriptionMetadata.Register, which also registers the
 * annotation layer first.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Description
{
    [SwiftExposedToObjC]
    [DontObfuscate]
    public class DataToolTipLayerDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            DataToolTipLayerDescriptionMetadata.Register(context);
        }
    }
}
