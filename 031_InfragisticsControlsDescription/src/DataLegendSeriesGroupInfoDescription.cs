/*
 * Registers the DataLegendSeriesGroupInfo description type: a Description subclass whose only
 * member is its Type name, plus a metadata class whose table stays empty. Register still runs the
 * lazy fill and the HasMetadata and MarkSeen steps, then adds the constructor and the empty table
 * under "DataLegendSeriesGroupInfo".
 */
using System;
using System.Collections.Generic;
using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.DependencyDescriptors;

namespace Infragistics.Controls.Description
{
    [System.Runtime.CompilerServices.DontObfuscateAttribute]
    [System.Runtime.CompilerServices.DontHideAttribute]
    public class DataLegendSeriesGroupInfoDescription : Description 
    {
        public virtual string Type { get { return "DataLegendSeriesGroupInfo"; } }
    }
    public class DataLegendSeriesGroupInfoDescriptionMetadata
    {
        static Dictionary<string, string> _metadata;

        static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (null == _metadata)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;

            }

            context.MarkSeen(_metadata);
            
        }        
        
        /// <summary>
        /// Left empty, so the table passed to context.Register has no entries; any keys added here
        /// would follow the member-name to type-string shape used by the other metadata classes.
        /// </summary>
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("DataLegendSeriesGroupInfo", ()=> { return new DataLegendSeriesGroupInfoDescription(); });
            context.Register("DataLegendSeriesGroupInfo", _metadata);
        }
    }
}
