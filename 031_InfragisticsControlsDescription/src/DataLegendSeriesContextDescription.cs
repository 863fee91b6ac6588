/*
 * Defines the DataLegendSeriesContext description object and a metadata class that registers a
 * one-entry table and a constructor under "DataLegendSeriesContext". The object's single member,
 * SeriesFamily, reports changes through MarkDirty. Registration follows the same lazy-fill,
 * HasMetadata check and MarkSeen sequence as the DataLegend metadata but pulls in no dependent
 * types.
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
    public class DataLegendSeriesContextDescription : Description 
    {
        private string _seriesFamily;
        public virtual string Type { get { return "DataLegendSeriesContext"; } }
        /// <summary>
        /// The setter always calls MarkDirty with "SeriesFamily", the same key FillMetadata uses,
        /// even when the new value equals the old one.
        /// </summary>
        [System.Runtime.CompilerServices.ClientName("seriesFamily")]
        public string SeriesFamily { get { return this._seriesFamily; } set { this._seriesFamily = value; MarkDirty("SeriesFamily"); } }
    }
    public class DataLegendSeriesContextDescriptionMetadata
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
        
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
        	    metadata["SeriesFamily"] = "String";

	
        }

        /// <summary>
        /// EnsureMetadata has to run before context.Register so the static table is non-null.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("DataLegendSeriesContext", ()=> { return new DataLegendSeriesContextDescription(); });
            context.Register("DataLegendSeriesContext", _metadata);
        }
    }
}
