/*
 * Registers a property-name to type-name map for SelectedItemsChangingEventArgs with a
 * TypeDescriptionContext. Register first runs the SelectedItemsChanged registration, then fills a
 * shared map once, marks it seen on the context, and registers a description constructor and the
 * map under the type name.
 */
using System;
using System.Collections.Generic;
using Infragistics.Controls.Description;

namespace Infragistics.Controls.Description
{
	public class SelectedItemsChangingEventArgsDescriptionMetadata
    {
		#region Fields
		/// <summary>
		/// Shared across every context and filled once, on the first EnsureMetadata call.
		/// </summary>
		private static Dictionary<string, string> _metadata;
		#endregion // Fields

		#region Methods


		#region EnsureMetadata


		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new Dictionary<string, string>();

				FillMetadata(_metadata);
			}

			// A context that already reports this map skips MarkSeen.
			if (context.HasMetadata(_metadata))
			{
				return;
			}

			context.MarkSeen(_metadata);
		}
		#endregion //EnsureMetadata

		#region FillMetadata

		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// The SelectedItemsChanged entries are copied first, so Cancel is added on top of
			// them.
			SelectedItemsChangedEventArgsDescriptionMetadata.FillMetadata(metadata);

				metadata[@"Cancel"] = @"Boolean";
		}
		#endregion //FillMetadata

		#region Register
		public static void Register(TypeDescriptionContext context)
		{
			// This runs before the map for this type is ensured and registered.
			SelectedItemsChangedEventArgsDescriptionMetadata.Register(context);

			EnsureMetadata(context);

			context.RegisterDescriptionConstructor(@"SelectedItemsChangingEventArgs", () => new SelectedItemsChangingEventArgsDescription());

			context.Register(@"SelectedItemsChangingEventArgs", _metadata);


	}
		#endregion //Register

		#endregion //Methods



	}
}
