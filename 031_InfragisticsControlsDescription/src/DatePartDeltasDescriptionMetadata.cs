/*
 * Builds the property-to-type table for DatePartDeltas once into a static dictionary, then
 * registers it under the DatePartDeltas name along with a factory for DatePartDeltasDescription.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Controls.Description
{
    public class DatePartDeltasDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata is null)
            {
                _metadata = [];
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }
            context.MarkSeen(_metadata);
        }
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // The two double-underscore keys name no property of the description; the second
            // carries a package name after String:.
            metadata["__skipModuleRegisterWebComponents"] = @"Boolean";
            metadata["__importTypesWebComponents"] = @"String:igniteui-webcomponents";
            metadata["Date"] = @"Number:double";
            metadata["Month"] = @"Number:double";
            metadata["Year"] = @"Number:double";
            metadata["Hours"] = @"Number:double";
            metadata["Minutes"] = @"Number:double";
            metadata["Seconds"] = @"Number:double";
        }

        /// <summary>
        /// Unlike the tooltip layer, there is no base registration first; the six date-part keys
        /// all use Number:double, matching the double properties.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("DatePartDeltas", () => new Infragistics.Controls.Description.DatePartDeltasDescription());


            context.Register("DatePartDeltas", _metadata);
        }
    }
}
