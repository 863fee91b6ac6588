/*
 * Builds one shared string-to-string table that describes the grid description's properties and
 * events, and registers it with a TypeDescriptionContext together with a constructor for
 * DataGridDescription. Register is the entry point. It calls EnsureMetadata, which fills the
 * static table on first use through FillMetadata and RegisterOtherMetadata, then registers the
 * description types that the table names. Each entry maps a property or event key to a type
 * string. Enumerated properties also carry a companion "@names" key, and event references carry an
 * "@args" key naming an argument type that EnsureMetadata registers.
 */
using System.Collections.Generic;
using System;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Helpers;

namespace Infragistics.Controls.Description
{
	/// <summary>
	/// Class used to maintain the metadata information for the <see cref="DataGrid"/> control.
	/// </summary>
	public  class DataGridDescriptionMetadata
	{
		/// <summary>
		/// Created by EnsureMetadata on its first call and not reassigned anywhere in this class,
		/// so every Register call hands the same dictionary instance to context.Register.
		/// </summary>
		private static Dictionary<string, string> _metadata;

		/// <summary>
		/// Adds a further set of entries after FillMetadata's own: a "_qualifiedName" key, size and
		/// background entries with transform mappings, and three visibility flags. FillMetadata
		/// calls it as its last step, so any key here that repeated an earlier one would replace
		/// the earlier value through the indexer.
		/// </summary>
		private static void RegisterOtherMetadata(Dictionary<string, string> metadata)
		{
			// Unlike the other keys, this one matches no property in the table; its value is a
			// "String:" prefix followed by a dotted type name.
			metadata["_qualifiedName"] = "String:Infragistics.Controls.Grids.XamXGrid";
			// A parenthesized prefix holds comma-separated items of the form tag:target/transform,
			// and the type follows the closing parenthesis. For Width, the items
			// "w:Width/DimensionTransform" and "xam:Width/DimensionTransform" both target Width
			// through DimensionTransform, and the type is String.
			metadata["Width"] = "(w:Width/DimensionTransform,xam:Width/DimensionTransform)String";
			metadata["Height"] = "(w:Height/DimensionTransform,xam:Height/DimensionTransform)String";
			// Here the list has a single item under the wf tag, which targets a differently named
			// member, BackColor, through ColorTransform, while the declared type is Brush.
			metadata["Background"] = "(wf:BackColor/ColorTransform)Brush";
			
			// A value with no parenthesized list, like "Boolean" here, gives only the type.
			metadata["IsGroupByAreaVisible"] = "Boolean";
			metadata["IsPagerVisible"] = "Boolean";
			metadata["IsToolbarVisible"] = "Boolean";
		}

		/// <summary>
		/// Registers the descriptions for CellKey and PrimaryKeyValue, the types named in the
		/// SelectedCells entry and in the SelectedKeys and PinnedKeys entries of FillMetadata.
		/// EnsureMetadata calls it ahead of its other dependent registrations.
		/// </summary>
		private static void RegisterOtherTypes(TypeDescriptionContext context)
		{
			CellKeyDescriptionMetadata.Register(context);
			PrimaryKeyValueDescriptionMetadata.Register(context);
		}

		/// <summary>
		/// Does two things: it builds the static table if it does not exist yet, then registers the
		/// description types the table refers to. The second part is skipped when the context
		/// reports that it already has this table.
		/// </summary>
		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			// The fill happens only on the first call; every later call reuses the same instance,
			// whichever context it arrives with.
			if (_metadata == null)
			{
				_metadata = new Dictionary<string, string>();
				FillMetadata(_metadata);
			}

            // The context is asked about this exact dictionary instance. When the context reports
            // it as present, the dependent registrations below are skipped, but Register still
            // goes on to register the constructor and the table.
            if (context.HasMetadata(_metadata))
			{
				return;
			}

			// Marking comes before the dependent Register calls rather than after them, so the
			// mark is already recorded while they run, and a call that reaches the check above
			// with this context during them finds it in place.
			context.MarkSeen(_metadata);

			// CellKey and PrimaryKeyValue are registered first, ahead of the section, separator
			// and event-argument types.
			RegisterOtherTypes(context);
			// These nine calls, through PinnedAreaSeparator, match one to one the ExportedType
			// entries of the same names in FillMetadata.
			SectionHeaderDescriptionMetadata.Register(context);
			SummaryRowRootDescriptionMetadata.Register(context);
			SummaryRowSectionDescriptionMetadata.Register(context);
			RowSeparatorDescriptionMetadata.Register(context);
			HeaderRowSeparatorDescriptionMetadata.Register(context);
			HeaderSeparatorDescriptionMetadata.Register(context);
			ColumnResizingSeparatorDescriptionMetadata.Register(context);
			ColumnMovingSeparatorDescriptionMetadata.Register(context);
			PinnedAreaSeparatorDescriptionMetadata.Register(context);
			// GridAnimationSettings and GridCellPosition back the AnimationSettings and ActiveCell
			// entries.
			GridAnimationSettingsDescriptionMetadata.Register(context);
			GridCellPositionDescriptionMetadata.Register(context);
			// From here to the end, each call registers a type named as the value of some "@args"
			// key. GridFilterExpressionsEventArgs, for example, is named by both
			// FilterExpressionsChangingRef@args and FilterExpressionsChangedRef@args.
			GridFilterExpressionsEventArgsDescriptionMetadata.Register(context);
			// DataGridCellEventArgs serves five event keys: the preview pointer down and up,
			// pointer down and up, and cell clicked references.
			DataGridCellEventArgsDescriptionMetadata.Register(context);
			GridSortDescriptionsChangedEventArgsDescriptionMetadata.Register(context);
			GridGroupDescriptionsChangedEventArgsDescriptionMetadata.Register(context);
			GridSummaryDescriptionsChangedEventArgsDescriptionMetadata.Register(context);
			ColumnHiddenChangedEventArgsDescriptionMetadata.Register(context);
			ColumnPinnedChangedEventArgsDescriptionMetadata.Register(context);
			GridCellValueChangingEventArgsDescriptionMetadata.Register(context);
			GridDataCommittedEventArgsDescriptionMetadata.Register(context);
			GridDataCommittingEventArgsDescriptionMetadata.Register(context);
			DataSourceRootSummariesChangedEventArgsDescriptionMetadata.Register(context);
			GridSizeChangedEventArgsDescriptionMetadata.Register(context);
			GridColumnsChangedEventArgsDescriptionMetadata.Register(context);
			GridColumnsAutoGeneratedEventArgsDescriptionMetadata.Register(context);
			GridSelectedItemsChangedEventArgsDescriptionMetadata.Register(context);
			GridSelectedKeysChangedEventArgsDescriptionMetadata.Register(context);
			GridSelectedCellsChangedEventArgsDescriptionMetadata.Register(context);
			GridSelectionChangedEventArgsDescriptionMetadata.Register(context);
			GridActiveCellChangedEventArgsDescriptionMetadata.Register(context);
			GridSelectedCellRangesChangedEventArgsDescriptionMetadata.Register(context);
			GridColumnWidthChangedEventArgsDescriptionMetadata.Register(context);
			GridCellEditStartedEventArgsDescriptionMetadata.Register(context);
			GridCellEditEndedEventArgsDescriptionMetadata.Register(context);
			GridRowEditStartedEventArgsDescriptionMetadata.Register(context);
			GridRowEditEndedEventArgsDescriptionMetadata.Register(context);
			// Every type named by an "@args" value in FillMetadata has a call in this list; a new
			// event entry keeps that pairing by adding its argument type's Register call here.
			GridCustomFilterRequestedEventArgsDescriptionMetadata.Register(context);
		}

		/// <summary>
		/// Writes every property and event entry into the dictionary passed in, then appends
		/// RegisterOtherMetadata's entries. It is internal rather than private, so other code in
		/// the assembly can fill a dictionary of its own without touching the static cache. All
		/// writes use indexer assignment, so a repeated key keeps its last value instead of
		/// throwing as Add would.
		/// </summary>
		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// Enumerated properties come in pairs: an "ExportedType:string:" entry naming the enum
			// type, then an "@names" key with the same property name listing the members. Here the
			// key and the enum type share a name, but they can differ, as with Density and
			// ControlDisplayDensity below.
			metadata["ColumnResizingMode"] = "ExportedType:string:ColumnResizingMode";
			// Members are separated by semicolons, so this value holds three names: Deferred,
			// Immediate and None.
			metadata["ColumnResizingMode@names"] = "Deferred;Immediate;None";
			metadata["ColumnMovingMode"] = "ExportedType:string:ColumnMovingMode";
			metadata["ColumnMovingMode@names"] = "Deferred;None";
			metadata["IsRowHoverEnabled"] = "Boolean";
			metadata["RowHoverBackground"] = "Brush";
			metadata["RowHoverTextColor"] = "Brush";
			metadata["EditRowBorder"] = "Brush";
			// The flat key EditRowBorderWidthBottom maps under tag w to the dotted target
			// EditRowBorderWidth.Bottom and under tag p to the same flat name. The four entries
			// together cover Bottom, Left, Right and Top.
			metadata["EditRowBorderWidthBottom"] = "(w:EditRowBorderWidth.Bottom,p:EditRowBorderWidthBottom)Number:double";
			metadata["EditRowBorderWidthLeft"] = "(w:EditRowBorderWidth.Left,p:EditRowBorderWidthLeft)Number:double";
			metadata["EditRowBorderWidthRight"] = "(w:EditRowBorderWidth.Right,p:EditRowBorderWidthRight)Number:double";
			metadata["EditRowBorderWidthTop"] = "(w:EditRowBorderWidth.Top,p:EditRowBorderWidthTop)Number:double";
			// "ExportedType:" followed by a single name refers to a described type rather than an
			// enum. Each of the nine entries from here through PinnedAreaSeparator has a matching
			// Register call in EnsureMetadata.
			metadata["SectionHeader"] = "ExportedType:SectionHeader";
			metadata["SummaryRowRoot"] = "ExportedType:SummaryRowRoot";
			metadata["SummaryRowSection"] = "ExportedType:SummaryRowSection";
			metadata["RowSeparator"] = "ExportedType:RowSeparator";
			metadata["HeaderRowSeparator"] = "ExportedType:HeaderRowSeparator";
			metadata["HeaderSeparator"] = "ExportedType:HeaderSeparator";
			metadata["ColumnResizingSeparator"] = "ExportedType:ColumnResizingSeparator";
			metadata["ColumnMovingSeparator"] = "ExportedType:ColumnMovingSeparator";
			metadata["PinnedAreaSeparator"] = "ExportedType:PinnedAreaSeparator";
			// "Array:string" marks a list of strings; PrimaryKey and ActualPrimaryKey further down
			// use the same form.
			metadata["AutoGenerateDesiredProperties"] = "Array:string";
			metadata["DataSourceDesiredProperties"] = "Array:string";
			// The key Density and its enum type ControlDisplayDensity have different names, so the
			// enum type has to be read from the value, not the key.
			metadata["Density"] = "ExportedType:string:ControlDisplayDensity";
			metadata["Density@names"] = "Auto;Comfortable;Cosy;Compact;Minimal";
			// Whole-number sizes use "Number:int" and fractional ones "Number:double", as with
			// RowHeight here versus DefaultColumnMinWidth.
			metadata["ActualRowHeight"] = "Number:int";
			metadata["RowHeight"] = "Number:int";
			metadata["DefaultColumnMinWidth"] = "Number:double";
			metadata["ActualHeaderHeight"] = "Number:int";
			metadata["HeaderHeight"] = "Number:int";
			// DataSourceRef, DataSource and GenericDataSource all map to ItemsSource under tags w,
			// xam and p, so three keys share one target. Only DataSourceRef and GenericDataSource
			// also list a wc item, which targets dataSource.
			metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource,wc:dataSource,p:ItemsSource)DataRef::object";
			// This ExportedType value has two names after the prefix, both BaseDataSource, unlike
			// the single-name form used for SectionHeader.
			metadata["DataSource"] = "(w:ItemsSource,xam:ItemsSource,p:ItemsSource)ExportedType:BaseDataSource:BaseDataSource";
			metadata["GenericDataSource"] = "(w:ItemsSource,xam:ItemsSource,wc:dataSource,p:ItemsSource)ExportedType:BaseGenericDataSource:BaseGenericDataSource";
			metadata["HeaderClickAction"] = "ExportedType:string:HeaderClickAction";
			metadata["HeaderClickAction@names"] = "SortByOneColumnOnly;SortByMultipleColumns;SortByOneColumnOnlyTriState;SortByMultipleColumnsTriState;None";
			metadata["EditMode"] = "ExportedType:string:EditModeType";
			metadata["EditMode@names"] = "None;Cell;CellBatch;Row";
			metadata["EditModeClickAction"] = "ExportedType:string:EditModeClickAction";
			metadata["EditModeClickAction@names"] = "None;SingleClick;DoubleClick";
			metadata["EditOnKeyPress"] = "Boolean";
			metadata["AutoGenerateColumns"] = "Boolean";
			metadata["RowSeparatorHeight"] = "Number:int";
			metadata["IsPlaceholderRenderingEnabled"] = "Boolean";
			// ColumnAddingAnimationMode reuses ColumnShowingAnimationMode as its enum type. Its
			// "@names" list is identical to the one given for ColumnShowingAnimationMode below.
			metadata["ColumnAddingAnimationMode"] = "ExportedType:string:ColumnShowingAnimationMode";
			metadata["ColumnAddingAnimationMode@names"] = "Auto;None;SlideFromLeft;SlideFromRight;SlideFromTop;SlideFromBottom;FadeIn;SlideFromLeftAndFadeIn;SlideFromRightAndFadeIn;SlideFromTopAndFadeIn;SlideFromBottomAndFadeIn";
			metadata["ColumnPropertyUpdatingAnimationMode"] = "ExportedType:string:ColumnPropertyUpdatingAnimationMode";
			metadata["ColumnPropertyUpdatingAnimationMode@names"] = "Auto;None;Interpolate;InterpolateDeep";
			metadata["CellDataLoadedAnimationMode"] = "ExportedType:string:CellDataLoadedAnimationMode";
			metadata["CellDataLoadedAnimationMode@names"] = "Auto;None;CrossFade";
			metadata["RowSelectionAnimationMode"] = "ExportedType:string:RowSelectionAnimationMode";
			metadata["RowSelectionAnimationMode@names"] = "Auto;None;ColorBlend";
			metadata["RowHoverAnimationMode"] = "ExportedType:string:RowHoverAnimationMode";
			metadata["RowHoverAnimationMode@names"] = "Auto;None;ColorBlend";
			metadata["CellSelectionAnimationMode"] = "ExportedType:string:CellSelectionAnimationMode";
			metadata["CellSelectionAnimationMode@names"] = "Auto;None;ColorBlend";
			metadata["AnimationSettings"] = "ExportedType:GridAnimationSettings";
			metadata["ColumnResizingAnimationMode"] = "ExportedType:string:ColumnResizingAnimationMode";
			metadata["ColumnResizingAnimationMode@names"] = "Auto;None;Interpolate";
			metadata["ColumnShowingAnimationMode"] = "ExportedType:string:ColumnShowingAnimationMode";
			metadata["ColumnShowingAnimationMode@names"] = "Auto;None;SlideFromLeft;SlideFromRight;SlideFromTop;SlideFromBottom;FadeIn;SlideFromLeftAndFadeIn;SlideFromRightAndFadeIn;SlideFromTopAndFadeIn;SlideFromBottomAndFadeIn";
			metadata["ColumnMovingAnimationMode"] = "ExportedType:string:ColumnMovingAnimationMode";
			metadata["ColumnMovingAnimationMode@names"] = "Auto;None;SlideOver";
			metadata["ColumnHidingAnimationMode"] = "ExportedType:string:ColumnHidingAnimationMode";
			metadata["ColumnHidingAnimationMode@names"] = "Auto;None;SlideToLeft;SlideToRight;SlideToTop;SlideToBottom;FadeOut;SlideToLeftAndFadeOut;SlideToRightAndFadeOut;SlideToTopAndFadeOut;SlideToBottomAndFadeOut";
			metadata["ColumnExchangingAnimationMode"] = "ExportedType:string:ColumnExchangingAnimationMode";
			metadata["ColumnExchangingAnimationMode@names"] = "Auto;None;SlideToLeft;SlideToRight;SlideToTop;SlideToBottom;Crossfade;SlideToLeftAndCrossfade;SlideToRightAndCrossfade;SlideToTopAndCrossfade;SlideToBottomAndCrossfade";
			metadata["SelectionMode"] = "ExportedType:string:DataGridSelectionMode";
			metadata["SelectionMode@names"] = "None;SingleRow;MultipleRow;SingleCell;MultipleCell;RangeCell";
			metadata["ActivationMode"] = "ExportedType:string:GridActivationMode";
			metadata["ActivationMode@names"] = "None;Cell";
			metadata["SelectionBehavior"] = "ExportedType:string:GridSelectionBehavior";
			metadata["SelectionBehavior@names"] = "Toggle;ModifierBased";
			metadata["MouseDragSelectionEnabled"] = "Boolean";
			// Collection entries have three parts after "Collection": element type, collection
			// type, and the element type again. SelectedItems, for example, gives object,
			// GridSelectedItemsCollection and a capitalized Object.
			metadata["SelectedItems"] = "Collection:object:GridSelectedItemsCollection:Object";
			metadata["SelectedKeys"] = "Collection:PrimaryKeyValue:GridSelectedKeysCollection:PrimaryKeyValue";
			metadata["SelectedCells"] = "Collection:CellKey:GridSelectedCellsCollection:CellKey";
			metadata["SelectedCellRanges"] = "Collection:CellRange:GridSelectedCellRangesCollection:CellRange";
			// PinnedItems and PinnedKeys reuse the selected-items and selected-keys collection
			// types instead of naming collections of their own.
			metadata["PinnedItems"] = "Collection:object:GridSelectedItemsCollection:Object";
			metadata["PinnedKeys"] = "Collection:PrimaryKeyValue:GridSelectedKeysCollection:PrimaryKeyValue";
			metadata["IsColumnOptionsEnabled"] = "Boolean";
			metadata["IsGroupRowSticky"] = "Boolean";
			metadata["IsHeaderSeparatorVisible"] = "Boolean";
			metadata["CellSelectedBackground"] = "Brush";
			metadata["SectionHeaderSelectedBackground"] = "Brush";
			metadata["SummaryRootBackground"] = "Brush";
			metadata["SummarySectionBackground"] = "Brush";
			metadata["PinnedRowOpacity"] = "Number:double";
			// This family entry maps under five tags: w, s, xam, wf and web. Only the w, s and web
			// items go through a transform, and the s and web items target EditTextStyle and
			// editTextStyle, while xam and wf take EditFontFamily directly.
			metadata["EditFontFamily"] = "(w:EditFontFamily/FontFamilyTransform,s:EditTextStyle/FontFamilyTransform,xam:EditFontFamily,wf:EditFontFamily,web:editTextStyle/FontFamilyTransform)String";
			metadata["EditFontSize"] = "(w:EditFontSize,s:EditTextStyle/FontSizeTransform,xam:EditFontSize,wf:EditFontSize,web:editTextStyle/FontSizeTransform)Number:double";
			// The style and weight entries differ from family and size. Both have a p item and no
			// xam item. For style, the wf item targets EditTextStyle through FontStyleTransform,
			// and the weight entry has no wf item at all.
			metadata["EditFontStyle"] = "(w:EditFontStyle/FontStyleTransform,p:EditFontStyle/FontStyleTransform,wf:EditTextStyle/FontStyleTransform,s:EditTextStyle/FontStyleTransform,web:editTextStyle/FontStyleTransform)String";
			metadata["EditFontWeight"] = "(w:EditFontWeight/FontWeightTransform,p:EditFontWeight/FontWeightTransform,s:EditTextStyle/FontWeightTransform,web:editTextStyle/FontWeightTransform)String";
			metadata["EditOpacity"] = "Number:double";
			metadata["DeletedTextColor"] = "Brush";
			metadata["StickyRowBackground"] = "Brush";
			metadata["PinnedRowBackground"] = "Brush";
			metadata["LastStickyRowBackground"] = "Brush";
			metadata["ActiveCell"] = "ExportedType:GridCellPosition";
			metadata["CellBackground"] = "Brush";
			metadata["CellTextColor"] = "Brush";
			metadata["HeaderSortIndicatorColor"] = "Brush";
			metadata["HeaderSortIndicatorStyle"] = "ExportedType:string:SortIndicatorStyle";
			metadata["HeaderSortIndicatorStyle@names"] = "Default;FadingUpDownArrows;FadingSimpleUpDownArrows;None;Unset";
			// The same four-entry font pattern, with identical tag sets, repeats for cells,
			// section headers, the summary root and section labels and values, and headers. Each
			// repetition uses its own key prefix and text-style target.
			metadata["CellFontFamily"] = "(w:CellFontFamily/FontFamilyTransform,s:CellTextStyle/FontFamilyTransform,xam:CellFontFamily,wf:CellFontFamily,web:cellTextStyle/FontFamilyTransform)String";
			metadata["CellFontSize"] = "(w:CellFontSize,s:CellTextStyle/FontSizeTransform,xam:CellFontSize,wf:CellFontSize,web:cellTextStyle/FontSizeTransform)Number:double";
			metadata["CellFontStyle"] = "(w:CellFontStyle/FontStyleTransform,p:CellFontStyle/FontStyleTransform,wf:CellTextStyle/FontStyleTransform,s:CellTextStyle/FontStyleTransform,web:cellTextStyle/FontStyleTransform)String";
			metadata["CellFontWeight"] = "(w:CellFontWeight/FontWeightTransform,p:CellFontWeight/FontWeightTransform,s:CellTextStyle/FontWeightTransform,web:cellTextStyle/FontWeightTransform)String";
			metadata["SectionHeaderBackground"] = "Brush";
			metadata["SectionHeaderTextColor"] = "Brush";
			metadata["SectionHeaderFontFamily"] = "(w:SectionHeaderFontFamily/FontFamilyTransform,s:SectionHeaderTextStyle/FontFamilyTransform,xam:SectionHeaderFontFamily,wf:SectionHeaderFontFamily,web:sectionHeaderTextStyle/FontFamilyTransform)String";
			metadata["SectionHeaderFontSize"] = "(w:SectionHeaderFontSize,s:SectionHeaderTextStyle/FontSizeTransform,xam:SectionHeaderFontSize,wf:SectionHeaderFontSize,web:sectionHeaderTextStyle/FontSizeTransform)Number:double";
			metadata["SectionHeaderFontStyle"] = "(w:SectionHeaderFontStyle/FontStyleTransform,p:SectionHeaderFontStyle/FontStyleTransform,wf:SectionHeaderTextStyle/FontStyleTransform,s:SectionHeaderTextStyle/FontStyleTransform,web:sectionHeaderTextStyle/FontStyleTransform)String";
			metadata["SectionHeaderFontWeight"] = "(w:SectionHeaderFontWeight/FontWeightTransform,p:SectionHeaderFontWeight/FontWeightTransform,s:SectionHeaderTextStyle/FontWeightTransform,web:sectionHeaderTextStyle/FontWeightTransform)String";
			metadata["SummaryRootLabelFontFamily"] = "(w:SummaryRootLabelFontFamily/FontFamilyTransform,s:SummaryRootLabelTextStyle/FontFamilyTransform,xam:SummaryRootLabelFontFamily,wf:SummaryRootLabelFontFamily,web:summaryRootLabelTextStyle/FontFamilyTransform)String";
			metadata["SummaryRootLabelFontSize"] = "(w:SummaryRootLabelFontSize,s:SummaryRootLabelTextStyle/FontSizeTransform,xam:SummaryRootLabelFontSize,wf:SummaryRootLabelFontSize,web:summaryRootLabelTextStyle/FontSizeTransform)Number:double";
			metadata["SummaryRootLabelFontStyle"] = "(w:SummaryRootLabelFontStyle/FontStyleTransform,p:SummaryRootLabelFontStyle/FontStyleTransform,wf:SummaryRootLabelTextStyle/FontStyleTransform,s:SummaryRootLabelTextStyle/FontStyleTransform,web:summaryRootLabelTextStyle/FontStyleTransform)String";
			metadata["SummaryRootLabelFontWeight"] = "(w:SummaryRootLabelFontWeight/FontWeightTransform,p:SummaryRootLabelFontWeight/FontWeightTransform,s:SummaryRootLabelTextStyle/FontWeightTransform,web:summaryRootLabelTextStyle/FontWeightTransform)String";
			metadata["SummarySectionLabelFontFamily"] = "(w:SummarySectionLabelFontFamily/FontFamilyTransform,s:SummarySectionLabelTextStyle/FontFamilyTransform,xam:SummarySectionLabelFontFamily,wf:SummarySectionLabelFontFamily,web:summarySectionLabelTextStyle/FontFamilyTransform)String";
			metadata["SummarySectionLabelFontSize"] = "(w:SummarySectionLabelFontSize,s:SummarySectionLabelTextStyle/FontSizeTransform,xam:SummarySectionLabelFontSize,wf:SummarySectionLabelFontSize,web:summarySectionLabelTextStyle/FontSizeTransform)Number:double";
			metadata["SummarySectionLabelFontStyle"] = "(w:SummarySectionLabelFontStyle/FontStyleTransform,p:SummarySectionLabelFontStyle/FontStyleTransform,wf:SummarySectionLabelTextStyle/FontStyleTransform,s:SummarySectionLabelTextStyle/FontStyleTransform,web:summarySectionLabelTextStyle/FontStyleTransform)String";
			metadata["SummarySectionLabelFontWeight"] = "(w:SummarySectionLabelFontWeight/FontWeightTransform,p:SummarySectionLabelFontWeight/FontWeightTransform,s:SummarySectionLabelTextStyle/FontWeightTransform,web:summarySectionLabelTextStyle/FontWeightTransform)String";
			metadata["SummaryRootValueTextColor"] = "Brush";
			metadata["SummaryRootValueFontFamily"] = "(w:SummaryRootValueFontFamily/FontFamilyTransform,s:SummaryRootValueTextStyle/FontFamilyTransform,xam:SummaryRootValueFontFamily,wf:SummaryRootValueFontFamily,web:summaryRootValueTextStyle/FontFamilyTransform)String";
			metadata["SummaryRootValueFontSize"] = "(w:SummaryRootValueFontSize,s:SummaryRootValueTextStyle/FontSizeTransform,xam:SummaryRootValueFontSize,wf:SummaryRootValueFontSize,web:summaryRootValueTextStyle/FontSizeTransform)Number:double";
			metadata["SummaryRootValueFontStyle"] = "(w:SummaryRootValueFontStyle/FontStyleTransform,p:SummaryRootValueFontStyle/FontStyleTransform,wf:SummaryRootValueTextStyle/FontStyleTransform,s:SummaryRootValueTextStyle/FontStyleTransform,web:summaryRootValueTextStyle/FontStyleTransform)String";
			metadata["SummaryRootValueFontWeight"] = "(w:SummaryRootValueFontWeight/FontWeightTransform,p:SummaryRootValueFontWeight/FontWeightTransform,s:SummaryRootValueTextStyle/FontWeightTransform,web:summaryRootValueTextStyle/FontWeightTransform)String";
			metadata["SummarySectionValueFontFamily"] = "(w:SummarySectionValueFontFamily/FontFamilyTransform,s:SummarySectionValueTextStyle/FontFamilyTransform,xam:SummarySectionValueFontFamily,wf:SummarySectionValueFontFamily,web:summarySectionValueTextStyle/FontFamilyTransform)String";
			metadata["SummarySectionValueFontSize"] = "(w:SummarySectionValueFontSize,s:SummarySectionValueTextStyle/FontSizeTransform,xam:SummarySectionValueFontSize,wf:SummarySectionValueFontSize,web:summarySectionValueTextStyle/FontSizeTransform)Number:double";
			metadata["SummarySectionValueFontStyle"] = "(w:SummarySectionValueFontStyle/FontStyleTransform,p:SummarySectionValueFontStyle/FontStyleTransform,wf:SummarySectionValueTextStyle/FontStyleTransform,s:SummarySectionValueTextStyle/FontStyleTransform,web:summarySectionValueTextStyle/FontStyleTransform)String";
			metadata["SummarySectionValueFontWeight"] = "(w:SummarySectionValueFontWeight/FontWeightTransform,p:SummarySectionValueFontWeight/FontWeightTransform,s:SummarySectionValueTextStyle/FontWeightTransform,web:summarySectionValueTextStyle/FontWeightTransform)String";
			metadata["SummarySectionValueTextColor"] = "Brush";
			metadata["SummaryRootLabelTextColor"] = "Brush";
			metadata["SummarySectionLabelTextColor"] = "Brush";
			metadata["SummaryRootSelectedBackground"] = "Brush";
			metadata["SummarySectionSelectedBackground"] = "Brush";
			metadata["PinnedAreaSeparatorWidth"] = "Number:int";
			metadata["HeaderSeparatorWidth"] = "Number:int";
			metadata["HeaderSeparatorBackground"] = "Brush";
			metadata["HeaderBackground"] = "Brush";
			metadata["HeaderTextColor"] = "Brush";
			metadata["HeaderFontFamily"] = "(w:HeaderFontFamily/FontFamilyTransform,s:HeaderTextStyle/FontFamilyTransform,xam:HeaderFontFamily,wf:HeaderFontFamily,web:headerTextStyle/FontFamilyTransform)String";
			metadata["HeaderFontSize"] = "(w:HeaderFontSize,s:HeaderTextStyle/FontSizeTransform,xam:HeaderFontSize,wf:HeaderFontSize,web:headerTextStyle/FontSizeTransform)Number:double";
			metadata["HeaderFontStyle"] = "(w:HeaderFontStyle/FontStyleTransform,p:HeaderFontStyle/FontStyleTransform,wf:HeaderTextStyle/FontStyleTransform,s:HeaderTextStyle/FontStyleTransform,web:headerTextStyle/FontStyleTransform)String";
			metadata["HeaderFontWeight"] = "(w:HeaderFontWeight/FontWeightTransform,p:HeaderFontWeight/FontWeightTransform,s:HeaderTextStyle/FontWeightTransform,web:headerTextStyle/FontWeightTransform)String";
			metadata["RowSeparatorBackground"] = "Brush";
			metadata["HeaderRowSeparatorBackground"] = "Brush";
			metadata["RowSeparatorStickyRowBackground"] = "Brush";
			metadata["RowSeparatorLastStickyRowBackground"] = "Brush";
			metadata["RowSeparatorPinnedRowBackground"] = "Brush";
			metadata["ColumnResizingSeparatorWidth"] = "Number:int";
			metadata["ColumnResizingSeparatorOpacity"] = "Number:double";
			metadata["ColumnMovingSeparatorWidth"] = "Number:int";
			metadata["ColumnMovingSeparatorOpacity"] = "Number:double";
			metadata["ColumnResizingSeparatorBackground"] = "Brush";
			metadata["ColumnMovingSeparatorBackground"] = "Brush";
			metadata["ShiftSectionContent"] = "Boolean";
			metadata["ColumnOptionsIconAlignment"] = "ExportedType:string:ColumnOptionsIconAlignment";
			metadata["ColumnOptionsIconAlignment@names"] = "Unset;None;Opposite";
			metadata["ColumnOptionsIconColor"] = "Brush";
			metadata["ColumnOptionsIconBehavior"] = "ExportedType:string:ColumnOptionsIconBehavior";
			metadata["ColumnOptionsIconBehavior@names"] = "Unset;AlwaysVisible;AppearOnHover;AppearOnHoverAnimate";
			metadata["Border"] = "Brush";
			// Border widths follow the EditRowBorderWidth form: tag w targets BorderWidth.Bottom
			// and similar dotted paths, and tag p the flat key.
			metadata["BorderWidthBottom"] = "(w:BorderWidth.Bottom,p:BorderWidthBottom)Number:double";
			metadata["BorderWidthLeft"] = "(w:BorderWidth.Left,p:BorderWidthLeft)Number:double";
			metadata["BorderWidthRight"] = "(w:BorderWidth.Right,p:BorderWidthRight)Number:double";
			metadata["BorderWidthTop"] = "(w:BorderWidth.Top,p:BorderWidthTop)Number:double";
			metadata["NotifyOnAllSelectionChanges"] = "Boolean";
			// The corner-radius entries use the same split, with targets such as
			// CornerRadius.BottomRight. Their order begins at BottomRight, which has no effect on
			// dictionary keys.
			metadata["CornerRadiusBottomRight"] = "(w:CornerRadius.BottomRight,p:CornerRadiusBottomRight)Number:double";
			metadata["CornerRadiusBottomLeft"] = "(w:CornerRadius.BottomLeft,p:CornerRadiusBottomLeft)Number:double";
			metadata["CornerRadiusTopLeft"] = "(w:CornerRadius.TopLeft,p:CornerRadiusTopLeft)Number:double";
			metadata["CornerRadiusTopRight"] = "(w:CornerRadius.TopRight,p:CornerRadiusTopRight)Number:double";
			metadata["IsActiveCellStyleEnabled"] = "Boolean";
			metadata["StopPropagation"] = "Boolean";
			metadata["ResponsiveStates"] = "Collection:ResponsiveState:ResponsiveStatesCollection:ResponsiveState";
			// Initial sort, group and summary settings appear twice: once as collections here, and
			// once as plain String entries under InitialSorts, InitialGroups and InitialSummaries.
			metadata["InitialSortDescriptions"] = "Collection:ColumnSortDescription:ColumnSortDescriptionCollection:ColumnSortDescription";
			metadata["InitialGroupDescriptions"] = "Collection:ColumnGroupDescription:ColumnGroupDescriptionCollection:ColumnGroupDescription";
			metadata["InitialSummaryDescriptions"] = "Collection:ColumnSummaryDescription:ColumnSummaryDescriptionCollection:ColumnSummaryDescription";
			metadata["InitialSorts"] = "String";
			metadata["InitialGroups"] = "String";
			metadata["InitialSummaries"] = "String";
			metadata["SortDescriptions"] = "Collection:ColumnSortDescription:ColumnSortDescriptionCollection:ColumnSortDescription";
			metadata["GroupDescriptions"] = "Collection:ColumnGroupDescription:ColumnGroupDescriptionCollection:ColumnGroupDescription";
			metadata["FilterExpressions"] = "Collection:FilterExpression:FilterExpressionCollection:FilterExpression";
			metadata["SummaryDescriptions"] = "Collection:ColumnSummaryDescription:ColumnSummaryDescriptionCollection:ColumnSummaryDescription";
			metadata["SummaryScope"] = "ExportedType:string:SummaryScope";
			metadata["SummaryScope@names"] = "Both;Root;Groups;None";
			metadata["IsGroupCollapsable"] = "Boolean";
			metadata["GroupHeaderDisplayMode"] = "ExportedType:string:GroupHeaderDisplayMode";
			metadata["GroupHeaderDisplayMode@names"] = "Combined;Split";
			metadata["IsGroupExpandedDefault"] = "Boolean";
			metadata["GroupSummaryDisplayMode"] = "ExportedType:string:GroupSummaryDisplayMode";
			metadata["GroupSummaryDisplayMode@names"] = "List;Cells;RowTop;RowBottom;None";
			metadata["AutoAcceptEdits"] = "Boolean";
			metadata["PrimaryKey"] = "Array:string";
			metadata["ActualPrimaryKey"] = "Array:string";
			// ActualColumns and Columns carry the same collection description, with DataGridColumn
			// elements in a GridColumnCollection.
			metadata["ActualColumns"] = "Collection:DataGridColumn:GridColumnCollection:DataGridColumn";
			metadata["Columns"] = "Collection:DataGridColumn:GridColumnCollection:DataGridColumn";
			metadata["ReactsToSortChanges"] = "Boolean";
			metadata["ReactsToGroupChanges"] = "Boolean";
			metadata["ReactsToFilterChanges"] = "Boolean";
			metadata["EnterBehavior"] = "ExportedType:string:EnterKeyBehaviors";
			metadata["EnterBehavior@names"] = "None;Edit;MoveDown;MoveRight;MoveUp;MoveLeft";
			metadata["EnterBehaviorAfterEdit"] = "ExportedType:string:EnterKeyBehaviorAfterEdit";
			metadata["EnterBehaviorAfterEdit@names"] = "None;MoveDown;MoveRight;MoveUp;MoveLeft";
			metadata["IsColumnOptionsSummariesEnabled"] = "Boolean";
			metadata["IsColumnOptionsGroupingEnabled"] = "Boolean";
			metadata["MergedCellMode"] = "ExportedType:string:MergedCellMode";
			metadata["MergedCellMode@names"] = "Default;Never;Always;OnlyWhenSorted";
			metadata["MergedCellEvaluationCriteria"] = "ExportedType:string:MergedCellEvaluationCriteria";
			metadata["MergedCellEvaluationCriteria@names"] = "Default;RawValue;FormattedText";
			metadata["MergedCellVerticalAlignment"] = "ExportedType:string:CellContentVerticalAlignment";
			metadata["MergedCellVerticalAlignment@names"] = "Top;Center;Bottom;Stretch;Auto";
			metadata["FilterUIType"] = "ExportedType:string:FilterUIType";
			metadata["FilterUIType@names"] = "ColumnOptions;FilterRow;None";
			metadata["FilterLogicalOperator"] = "ExportedType:string:FilterLogicalOperator";
			metadata["FilterLogicalOperator@names"] = "And;Or";
			metadata["FilterComparisonType"] = "ExportedType:string:FilterComparisonType";
			metadata["FilterComparisonType@names"] = "Default;CaseInsensitive;CaseSensitive";
			// TodayOverride is the only entry in the table typed as Date.
			metadata["TodayOverride"] = "Date";
			metadata["ClearSelectionOnEscape"] = "Boolean";
			metadata["PageSize"] = "Number:int";
			metadata["IsToolbarColumnChooserVisible"] = "Boolean";
			metadata["IsToolbarColumnPinningVisible"] = "Boolean";
			metadata["ToolbarTitle"] = "String";
			metadata["ToolbarColumnChooserText"] = "String";
			metadata["ToolbarColumnChooserTitle"] = "String";
			metadata["ToolbarColumnPinningText"] = "String";
			metadata["ToolbarColumnPinningTitle"] = "String";
			metadata["ScrollbarStyle"] = "ExportedType:string:ScrollbarStyle";
			metadata["ScrollbarStyle@names"] = "Default;Fading;Thin;Hidden";
			metadata["ScrollbarBackground"] = "Brush";
			metadata["AllowCopyOperation"] = "Boolean";
			metadata["DeferEventForRowDragSelection"] = "Boolean";
			// Event references come in pairs. The first value is "EventRef:" followed by a handler
			// type name and a camel-cased event name, and the companion "@args" key names the
			// argument type. FilterExpressionsChangingRef, for example, gives handler
			// GridFilterExpressionsChanging and event filterExpressionsChanging.
			metadata["FilterExpressionsChangingRef"] = "EventRef:GridFilterExpressionsChanging:filterExpressionsChanging";
			metadata["FilterExpressionsChangingRef@args"] = "GridFilterExpressionsEventArgs";
			// The Changing and Changed filter events share one argument type, so a single
			// registration in EnsureMetadata serves both.
			metadata["FilterExpressionsChangedRef"] = "EventRef:GridFilterExpressionsChanged:filterExpressionsChanged";
			metadata["FilterExpressionsChangedRef@args"] = "GridFilterExpressionsEventArgs";
			metadata["CellPreviewPointerDownRef"] = "EventRef:GridCellEventHandler:cellPreviewPointerDown";
			metadata["CellPreviewPointerDownRef@args"] = "DataGridCellEventArgs";
			metadata["CellPreviewPointerUpRef"] = "EventRef:GridCellEventHandler:cellPreviewPointerUp";
			metadata["CellPreviewPointerUpRef@args"] = "DataGridCellEventArgs";
			metadata["CellPointerDownRef"] = "EventRef:GridCellEventHandler:cellPointerDown";
			metadata["CellPointerDownRef@args"] = "DataGridCellEventArgs";
			metadata["CellPointerUpRef"] = "EventRef:GridCellEventHandler:cellPointerUp";
			metadata["CellPointerUpRef@args"] = "DataGridCellEventArgs";
			metadata["CellClickedRef"] = "EventRef:GridCellEventHandler:cellClicked";
			metadata["CellClickedRef@args"] = "DataGridCellEventArgs";
			metadata["SortDescriptionsChangedRef"] = "EventRef:GridSortDescriptionsChangedEventHandler:sortDescriptionsChanged";
			metadata["SortDescriptionsChangedRef@args"] = "GridSortDescriptionsChangedEventArgs";
			metadata["GroupDescriptionsChangedRef"] = "EventRef:GridGroupDescriptionsChangedEventHandler:groupDescriptionsChanged";
			metadata["GroupDescriptionsChangedRef@args"] = "GridGroupDescriptionsChangedEventArgs";
			metadata["SummaryDescriptionsChangedRef"] = "EventRef:GridSummaryDescriptionsChangedEventHandler:summaryDescriptionsChanged";
			metadata["SummaryDescriptionsChangedRef@args"] = "GridSummaryDescriptionsChangedEventArgs";
			metadata["ColumnHiddenChangedRef"] = "EventRef:ColumnHiddenChanged:columnHiddenChanged";
			metadata["ColumnHiddenChangedRef@args"] = "ColumnHiddenChangedEventArgs";
			metadata["ColumnPinnedChangedRef"] = "EventRef:ColumnPinnedChanged:columnPinnedChanged";
			metadata["ColumnPinnedChangedRef@args"] = "ColumnPinnedChangedEventArgs";
			metadata["CellValueChangingRef"] = "EventRef:GridCellValueChanging:cellValueChanging";
			metadata["CellValueChangingRef@args"] = "GridCellValueChangingEventArgs";
			metadata["DataCommittedRef"] = "EventRef:GridDataCommittedEventHandler:dataCommitted";
			metadata["DataCommittedRef@args"] = "GridDataCommittedEventArgs";
			metadata["DataCommittingRef"] = "EventRef:GridDataCommittingEventHandler:dataCommitting";
			metadata["DataCommittingRef@args"] = "GridDataCommittingEventArgs";
			metadata["RootSummariesChangedRef"] = "EventRef:DataSourceRootSummariesChangedHandler:rootSummariesChanged";
			metadata["RootSummariesChangedRef@args"] = "DataSourceRootSummariesChangedEventArgs";
			metadata["SizeChangedRef"] = "EventRef:GridSizeChanged:sizeChanged";
			metadata["SizeChangedRef@args"] = "GridSizeChangedEventArgs";
			metadata["ActualColumnsChangedRef"] = "EventRef:GridColumnsChangedEventHandler:actualColumnsChanged";
			metadata["ActualColumnsChangedRef@args"] = "GridColumnsChangedEventArgs";
			metadata["ColumnsAutoGeneratedRef"] = "EventRef:GridColumnsAutoGeneratedEventHandler:columnsAutoGenerated";
			metadata["ColumnsAutoGeneratedRef@args"] = "GridColumnsAutoGeneratedEventArgs";
			metadata["SelectedItemsChangedRef"] = "EventRef:GridSelectedItemsChangedEventHandler:selectedItemsChanged";
			metadata["SelectedItemsChangedRef@args"] = "GridSelectedItemsChangedEventArgs";
			metadata["SelectedKeysChangedRef"] = "EventRef:GridSelectedKeysChangedEventHandler:selectedKeysChanged";
			metadata["SelectedKeysChangedRef@args"] = "GridSelectedKeysChangedEventArgs";
			metadata["SelectedCellsChangedRef"] = "EventRef:GridSelectedCellsChangedEventHandler:selectedCellsChanged";
			metadata["SelectedCellsChangedRef@args"] = "GridSelectedCellsChangedEventArgs";
			metadata["SelectionChangedRef"] = "EventRef:GridSelectionChangedEventHandler:selectionChanged";
			metadata["SelectionChangedRef@args"] = "GridSelectionChangedEventArgs";
			metadata["ActiveCellChangedRef"] = "EventRef:GridActiveCellChangedEventHandler:activeCellChanged";
			metadata["ActiveCellChangedRef@args"] = "GridActiveCellChangedEventArgs";
			metadata["SelectedCellRangesChangedRef"] = "EventRef:GridSelectedCellRangesChangedEventHandler:selectedCellRangesChanged";
			metadata["SelectedCellRangesChangedRef@args"] = "GridSelectedCellRangesChangedEventArgs";
			metadata["ColumnWidthChangedRef"] = "EventRef:GridColumnWidthChangedEventHandler:columnWidthChanged";
			metadata["ColumnWidthChangedRef@args"] = "GridColumnWidthChangedEventArgs";
			metadata["CellEditStartedRef"] = "EventRef:GridCellEditStartedEventHandler:cellEditStarted";
			metadata["CellEditStartedRef@args"] = "GridCellEditStartedEventArgs";
			metadata["CellEditEndedRef"] = "EventRef:GridCellEditEndedEventHandler:cellEditEnded";
			metadata["CellEditEndedRef@args"] = "GridCellEditEndedEventArgs";
			metadata["RowEditStartedRef"] = "EventRef:GridRowEditStartedEventHandler:rowEditStarted";
			metadata["RowEditStartedRef@args"] = "GridRowEditStartedEventArgs";
			metadata["RowEditEndedRef"] = "EventRef:GridRowEditEndedEventHandler:rowEditEnded";
			metadata["RowEditEndedRef@args"] = "GridRowEditEndedEventArgs";
			metadata["CustomFilterRequestedRef"] = "EventRef:GridCustomFilterRequestedEventHandler:customFilterRequested";
			metadata["CustomFilterRequestedRef@args"] = "GridCustomFilterRequestedEventArgs";
			// This is the only event reference with nothing between its first two colons and with
			// no "@args" companion, so EnsureMetadata has no argument type to register for it.
			metadata["ActualPrimaryKeyChangeRef"] = "EventRef::actualPrimaryKeyChange";
			// Runs after all entries above, so any key it sets that matched one of them would take
			// its value.
			RegisterOtherMetadata(metadata);
		}

		/// <summary>
		/// Sets up <see cref="DataGridDescription"/> information.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			// The static table has to exist before it is passed to context.Register, and
			// EnsureMetadata is what creates it on the first call. Even when EnsureMetadata
			// returns early for a context that already has the table, the two registrations below
			// still run on every call.
			EnsureMetadata(context);
			// The lambda builds a new DataGridDescription each time the context invokes it, and it
			// is registered under the same "DataGrid" name used for the table below.
			context.RegisterDescriptionConstructor("DataGrid", () => new DataGridDescription());
			// Passes the shared static dictionary itself, the same instance that EnsureMetadata
			// checks with HasMetadata and records with MarkSeen.
			context.Register("DataGrid", _metadata);
		}
    }
}
