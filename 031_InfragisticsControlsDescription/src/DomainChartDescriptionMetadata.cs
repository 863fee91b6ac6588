/*
 * Builds one lazily created table of descriptor strings and hands it to a TypeDescriptionContext
 * under the name "DomainChart". The table is keyed by property names, event names and @-suffixed
 * names. Register is the entry point and calls EnsureMetadata first. On the first call,
 * EnsureMetadata fills the static dictionary through FillMetadata. Then, for each context, it
 * either returns early or marks the table as seen and registers ten event-argument metadata
 * classes. FillMetadata writes most of the entries and ends by calling RegisterOtherMetadata,
 * whose four assignments replace data-source entries written earlier.
 */
using System;
using System.Collections.Generic;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Description
{
	/// <summary>
	/// Has no instance state: every member is static and only Register is public. Register feeds
	/// the shared table to a context. FillMetadata is internal and writes the same entries into a
	/// dictionary the caller supplies, leaving the shared static one untouched.
	/// </summary>
	public class DomainChartDescriptionMetadata
	{
		/// <summary>
		/// Stays null until the first EnsureMetadata call, then is built once and never reset or
		/// replaced, so every later Register call passes this same instance to its context. Nothing
		/// in the class reads it before EnsureMetadata runs, because Register always calls
		/// EnsureMetadata first. Keys use the default case-sensitive string comparison.
		/// </summary>
		private static Dictionary<string, string> _metadata;

		/// <summary>
		/// Writes four data-source entries into the given dictionary. Dictionary's indexer replaces
		/// an existing key instead of throwing, and FillMetadata calls this method as its last
		/// step, so these values replace the ones FillMetadata wrote for the same keys. Each value
		/// starts with a parenthesised, comma-separated list of prefix:Name pairs, followed by the
		/// descriptor kind.
		/// </summary>
		private static void RegisterOtherMetadata(Dictionary<string, string> metadata)
		{
			// Compared with the DataSourceRef entry FillMetadata writes first, only the wf pair
			// differs: ItemsSource there, DataSource here. After FillMetadata completes, this is
			// the value stored under the key.
			metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource,s:DataSource,k:DataSource,wf:DataSource)DataRef::object";
			// Worked through: FillMetadata first stores a value with only w, xam and p pairs under
			// DataSource. This line replaces it, so the final list has five pairs: w, xam, s, k
			// and wf. The p pair is dropped and the ExportedType:BaseDataSource:BaseDataSource
			// tail is unchanged.
			metadata["DataSource"] = "(w:ItemsSource,xam:ItemsSource,s:DataSource,k:DataSource,wf:DataSource)ExportedType:BaseDataSource:BaseDataSource";
			// The highlighted keys follow the same pattern as the plain ones two lines up. The Ref
			// key's final value uses wf:HighlightedDataSource instead of
			// wf:HighlightedItemsSource. The non-Ref key gains s, k and wf pairs and loses its p
			// pair.
			metadata["HighlightedDataSourceRef"] = "(w:HighlightedItemsSource,xam:HighlightedItemsSource,s:HighlightedDataSource,k:HighlightedDataSource,wf:HighlightedDataSource)DataRef::object";
			metadata["HighlightedDataSource"] = "(w:HighlightedItemsSource,xam:HighlightedItemsSource,s:HighlightedDataSource,k:HighlightedDataSource,wf:HighlightedDataSource)ExportedType:BaseDataSource:BaseDataSource";
		}

		/// <summary>
		/// Makes sure the shared table exists and decides, per context, whether to do the dependent
		/// registrations. The first block builds the table only while _metadata is null. The second
		/// block asks the context about that dictionary, and a true answer skips everything after
		/// it.
		/// </summary>
		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			// The table is filled only on the first call, so FillMetadata's cost is paid once. The
			// same dictionary object then goes to HasMetadata and MarkSeen on every call, for
			// every context.
			if (_metadata == null)
			{
				_metadata = new Dictionary<string, string>();
				// Fills the dictionary that was just assigned. The field already refers to it
				// here, so _metadata is non-null before the dictionary is complete.
				FillMetadata(_metadata);
			}

			// When HasMetadata returns true for this dictionary, this return skips MarkSeen and
			// all ten dependent registrations. The return only leaves EnsureMetadata, so Register
			// still passes the table to that context afterwards. A null context throws at this
			// call, after the table has already been built.
			if (context.HasMetadata(_metadata))
			{
				return;
			}

			// MarkSeen runs before the dependent Register calls, so the context has already
			// recorded this dictionary while they execute. A call back into EnsureMetadata with
			// the same context during that time would reach the HasMetadata check with the mark
			// already in place.
			context.MarkSeen(_metadata);
			// Each of the following ten calls registers the description of one event-argument
			// type. Every type named in an @args entry in FillMetadata has exactly one call here.
			// The calls follow the order in which the event entries first name the types, from
			// UserAnnotationInformationEventArgs to FilterStringErrorsParsingEventArgs.
			UserAnnotationInformationEventArgsDescriptionMetadata.Register(context);
			UserAnnotationToolTipContentUpdatingEventArgsDescriptionMetadata.Register(context);
			// ChartSeriesEventArgs serves both SeriesAddedRef and SeriesRemovedRef, so this one
			// registration covers two events.
			ChartSeriesEventArgsDescriptionMetadata.Register(context);
			// DomainChartSeriesPointerEventArgs backs six events: enter, leave, move, down, up and
			// click on a series. The plot-area registration on the next line backs five: enter,
			// leave, move, down and up.
			DomainChartSeriesPointerEventArgsDescriptionMetadata.Register(context);
			DomainChartPlotAreaPointerEventArgsDescriptionMetadata.Register(context);
			CalloutStyleUpdatingEventArgsDescriptionMetadata.Register(context);
			CalloutRenderStyleUpdatingEventArgsDescriptionMetadata.Register(context);
			CalloutLabelUpdatingEventArgsDescriptionMetadata.Register(context);
			// SeriesViewerSelectedSeriesItemsChangedEventArgs is shared by the selected-items and
			// focused-items change events.
			SeriesViewerSelectedSeriesItemsChangedEventArgsDescriptionMetadata.Register(context);
			FilterStringErrorsParsingEventArgsDescriptionMetadata.Register(context);
		}

		/// <summary>
		/// Writes every DomainChart entry into the supplied dictionary, then calls
		/// RegisterOtherMetadata, so the caller receives the final, overwritten data-source values.
		/// Every entry is a plain indexer assignment. A dictionary that already holds some of these
		/// keys has them replaced without error. Calling this twice on the same dictionary gives
		/// the same result. A null argument throws at the first assignment.
		/// </summary>
		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// Scalar descriptors are a kind name, optionally followed by a colon and a type token.
			// Here that is Number:double, and Number:int for the durations below; Brush, String
			// and Boolean appear with no type token. Title and subtitle margins are four separate
			// keys each, not one composite value.
			metadata["PixelScalingRatio"] = "Number:double";
			metadata["TitleLeftMargin"] = "Number:double";
			metadata["TitleRightMargin"] = "Number:double";
			metadata["TitleTopMargin"] = "Number:double";
			metadata["TitleBottomMargin"] = "Number:double";
			metadata["SubtitleLeftMargin"] = "Number:double";
			metadata["SubtitleTopMargin"] = "Number:double";
			metadata["SubtitleRightMargin"] = "Number:double";
			metadata["SubtitleBottomMargin"] = "Number:double";
			metadata["SubtitleTextColor"] = "Brush";
			metadata["TitleTextColor"] = "Brush";
			metadata["LeftMargin"] = "Number:double";
			metadata["TopMargin"] = "Number:double";
			metadata["RightMargin"] = "Number:double";
			metadata["BottomMargin"] = "Number:double";
			// The duration keys here, like the three dismiss-delay keys further down, carry the
			// int token, while most sizes and margins in the table carry double.
			metadata["TransitionDuration"] = "Number:int";
			// The MethodRef kind has no type segment. Its prefix list uses the w and p prefixes,
			// and both map this key to TransitionEasingFunction, the key without its Ref suffix.
			metadata["TransitionEasingFunctionRef"] = "(w:TransitionEasingFunction,p:TransitionEasingFunction)MethodRef";
			metadata["HighlightingTransitionDuration"] = "Number:int";
			metadata["SelectionTransitionDuration"] = "Number:int";
			metadata["FocusTransitionDuration"] = "Number:int";
			metadata["SubtitleTextStyle"] = "String";
			metadata["TitleTextStyle"] = "String";

			// Enumerated properties use two keys. The base key holds ExportedType:string: followed
			// by an enum type name. The same key plus @names holds the member names, separated by
			// semicolons. Here that list splits into three names: Auto, Grouped and Individual.
			// Only the shared key prefix links the two entries, so a member added to the enum
			// needs its own edit to the @names string.
			metadata["DataToolTipGroupingMode"] = "ExportedType:string:DataToolTipLayerGroupingMode";
			metadata["DataToolTipGroupingMode@names"] = "Auto;Grouped;Individual";
			metadata["DataToolTipPositionOffsetX"] = "Number:double";
			metadata["DataToolTipPositionOffsetY"] = "Number:double";
			metadata["DataToolTipDefaultPositionOffsetX"] = "Number:double";
			metadata["DataToolTipDefaultPositionOffsetY"] = "Number:double";
			// The X and Y grouped-position modes name different enum types but mirror each other.
			// Each list holds Auto followed by fifteen names. Left, Right and Middle on the X side
			// match Top, Bottom and Middle on the Y side.
			metadata["DataToolTipGroupedPositionModeX"] = "ExportedType:string:DataTooltipGroupedPositionX";
			metadata["DataToolTipGroupedPositionModeX@names"] = "Auto;SnapLeft;SnapRight;SnapMiddle;LeftEdgeSnapLeft;LeftEdgeSnapRight;LeftEdgeSnapMiddle;RightEdgeSnapLeft;RightEdgeSnapRight;RightEdgeSnapMiddle;TrackLeft;TrackRight;TrackMiddle;PinLeft;PinRight;PinMiddle";
			metadata["DataToolTipGroupedPositionModeY"] = "ExportedType:string:DataTooltipGroupedPositionY";
			metadata["DataToolTipGroupedPositionModeY@names"] = "Auto;SnapTop;SnapBottom;SnapMiddle;TopEdgeSnapTop;TopEdgeSnapBottom;TopEdgeSnapMiddle;BottomEdgeSnapTop;BottomEdgeSnapBottom;BottomEdgeSnapMiddle;TrackTop;TrackBottom;TrackMiddle;PinTop;PinBottom;PinMiddle";
			metadata["DataToolTipShouldUpdateWhenSeriesDataChanges"] = "Boolean";
			// Array:string marks a list of strings. The included and excluded pairs for series and
			// columns use it here, and IncludedProperties and ExcludedProperties use it later in
			// the table.
			metadata["DataToolTipIncludedSeries"] = "Array:string";
			metadata["DataToolTipExcludedSeries"] = "Array:string";
			metadata["DataToolTipIncludedColumns"] = "Array:string";
			metadata["DataToolTipExcludedColumns"] = "Array:string";
			// The enum type token does not have to echo the key's wording. The abbreviation key
			// names DataAbbreviationMode, and the format-mode key two lines down names
			// DataLegendValueMode.
			metadata["DataToolTipValueFormatAbbreviation"] = "ExportedType:string:DataAbbreviationMode";
			metadata["DataToolTipValueFormatAbbreviation@names"] = "Auto;Independent;Shared;Kilo;Million;Billion;Trillion;Quadrillion;Unset;None";
			metadata["DataToolTipValueFormatMaxFractions"] = "Number:int";
			metadata["DataToolTipValueFormatMinFractions"] = "Number:int";
			metadata["DataToolTipValueFormatMode"] = "ExportedType:string:DataLegendValueMode";
			metadata["DataToolTipValueFormatMode@names"] = "Auto;Decimal;Currency";
			metadata["DataToolTipValueFormatCulture"] = "String";
			metadata["DataToolTipValueFormatUseGrouping"] = "Boolean";
			metadata["DataToolTipValueFormatString"] = "String";
			// A collection descriptor has three segments after the Collection kind. Here the first
			// and third are FormatSpecifier and the middle one is FormatSpecifierCollection. The
			// prefix list pairs each of w, xam and wf with a target name followed by a slash and a
			// transform name, here ObjectArrayTransform.
			metadata["DataToolTipValueFormatSpecifiers"] = "(w:DataToolTipValueFormatSpecifiers/ObjectArrayTransform,xam:DataToolTipValueFormatSpecifiers/ObjectArrayTransform,wf:DataToolTipValueFormatSpecifiers/ObjectArrayTransform)Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";
			// The @mustSetInCode suffix, like @names, is a separate key whose value is a
			// semicolon-separated list; here it lists five platform names. The header-specifiers
			// key further down carries the identical list.
			metadata["DataToolTipValueFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";
			// Each margin is split into four side keys. The w prefix targets a dotted member path
			// such as DataToolTipValueRowMargin.Bottom. The p prefix targets a flat name equal to
			// the key itself. The same shape repeats for every row, text, badge and title margin
			// in the tooltip block.
			metadata["DataToolTipValueRowMarginBottom"] = "(w:DataToolTipValueRowMargin.Bottom,p:DataToolTipValueRowMarginBottom)Number:double";
			metadata["DataToolTipValueRowMarginLeft"] = "(w:DataToolTipValueRowMargin.Left,p:DataToolTipValueRowMarginLeft)Number:double";
			metadata["DataToolTipValueRowMarginRight"] = "(w:DataToolTipValueRowMargin.Right,p:DataToolTipValueRowMarginRight)Number:double";
			metadata["DataToolTipValueRowMarginTop"] = "(w:DataToolTipValueRowMargin.Top,p:DataToolTipValueRowMarginTop)Number:double";
			metadata["DataToolTipValueRowVisible"] = "Boolean";
			metadata["DataToolTipValueTextWhenMissingData"] = "String";
			metadata["DataToolTipValueTextUseSeriesColors"] = "Boolean";
			metadata["DataToolTipValueTextMarginBottom"] = "(w:DataToolTipValueTextMargin.Bottom,p:DataToolTipValueTextMarginBottom)Number:double";
			metadata["DataToolTipValueTextMarginLeft"] = "(w:DataToolTipValueTextMargin.Left,p:DataToolTipValueTextMarginLeft)Number:double";
			metadata["DataToolTipValueTextMarginRight"] = "(w:DataToolTipValueTextMargin.Right,p:DataToolTipValueTextMarginRight)Number:double";
			metadata["DataToolTipValueTextMarginTop"] = "(w:DataToolTipValueTextMargin.Top,p:DataToolTipValueTextMarginTop)Number:double";
			metadata["DataToolTipValueTextColor"] = "Brush";
			// Font settings split into family, size, style and weight keys, each routed to
			// different targets per prefix. For family, w keeps the key's own name and adds
			// /FontFamilyTransform. The s and web pairs target a combined text-style property, in
			// upper and lower camel case, with the same transform. The xam and wf pairs use the
			// key's own name with no transform.
			metadata["DataToolTipValueTextFontFamily"] = "(w:DataToolTipValueTextFontFamily/FontFamilyTransform,s:DataToolTipValueTextStyle/FontFamilyTransform,xam:DataToolTipValueTextFontFamily,wf:DataToolTipValueTextFontFamily,web:dataToolTipValueTextStyle/FontFamilyTransform)String";
			// Size differs from family in that the w pair has no transform. Only s and web, which
			// point at the combined style property, add /FontSizeTransform.
			metadata["DataToolTipValueTextFontSize"] = "(w:DataToolTipValueTextFontSize,s:DataToolTipValueTextStyle/FontSizeTransform,xam:DataToolTipValueTextFontSize,wf:DataToolTipValueTextFontSize,web:dataToolTipValueTextStyle/FontSizeTransform)Number:double";
			// Style lists w, p, wf, s and web, each with /FontStyleTransform, and has no xam pair.
			// Weight, on the next line, lists only w, p, s and web.
			metadata["DataToolTipValueTextFontStyle"] = "(w:DataToolTipValueTextFontStyle/FontStyleTransform,p:DataToolTipValueTextFontStyle/FontStyleTransform,wf:DataToolTipValueTextTextStyle/FontStyleTransform,s:DataToolTipValueTextStyle/FontStyleTransform,web:dataToolTipValueTextStyle/FontStyleTransform)String";
			metadata["DataToolTipValueTextFontWeight"] = "(w:DataToolTipValueTextFontWeight/FontWeightTransform,p:DataToolTipValueTextFontWeight/FontWeightTransform,s:DataToolTipValueTextStyle/FontWeightTransform,web:dataToolTipValueTextStyle/FontWeightTransform)String";
			// The header, group, summary, units, title and label sections below reuse the value
			// section's building blocks: a text-colour Brush, four-sided margins in the
			// dotted-versus-flat form, and the four font keys with their prefix routing. Each
			// block substitutes its own infix in every target name.
			metadata["DataToolTipHeaderFormatString"] = "String";
			metadata["DataToolTipHeaderFormatSpecifiers"] = "(w:DataToolTipHeaderFormatSpecifiers/ObjectArrayTransform,xam:DataToolTipHeaderFormatSpecifiers/ObjectArrayTransform,wf:DataToolTipHeaderFormatSpecifiers/ObjectArrayTransform)Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";
			metadata["DataToolTipHeaderFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";
			metadata["DataToolTipHeaderFormatCulture"] = "String";
			// Header date and time each name their own enum type but carry identical @names lists:
			// Auto, ShortStyle, LongStyle, MediumStyle, FullStyle and None.
			metadata["DataToolTipHeaderFormatDate"] = "ExportedType:string:DataLegendHeaderDateMode";
			metadata["DataToolTipHeaderFormatDate@names"] = "Auto;ShortStyle;LongStyle;MediumStyle;FullStyle;None";
			metadata["DataToolTipHeaderFormatTime"] = "ExportedType:string:DataLegendHeaderTimeMode";
			metadata["DataToolTipHeaderFormatTime@names"] = "Auto;ShortStyle;LongStyle;MediumStyle;FullStyle;None";
			metadata["DataToolTipHeaderText"] = "String";
			metadata["DataToolTipHeaderTextColor"] = "Brush";
			metadata["DataToolTipHeaderTextMarginBottom"] = "(w:DataToolTipHeaderTextMargin.Bottom,p:DataToolTipHeaderTextMarginBottom)Number:double";
			metadata["DataToolTipHeaderTextMarginLeft"] = "(w:DataToolTipHeaderTextMargin.Left,p:DataToolTipHeaderTextMarginLeft)Number:double";
			metadata["DataToolTipHeaderTextMarginRight"] = "(w:DataToolTipHeaderTextMargin.Right,p:DataToolTipHeaderTextMarginRight)Number:double";
			metadata["DataToolTipHeaderTextMarginTop"] = "(w:DataToolTipHeaderTextMargin.Top,p:DataToolTipHeaderTextMarginTop)Number:double";
			metadata["DataToolTipHeaderRowMarginBottom"] = "(w:DataToolTipHeaderRowMargin.Bottom,p:DataToolTipHeaderRowMarginBottom)Number:double";
			metadata["DataToolTipHeaderRowMarginLeft"] = "(w:DataToolTipHeaderRowMargin.Left,p:DataToolTipHeaderRowMarginLeft)Number:double";
			metadata["DataToolTipHeaderRowMarginRight"] = "(w:DataToolTipHeaderRowMargin.Right,p:DataToolTipHeaderRowMarginRight)Number:double";
			metadata["DataToolTipHeaderRowMarginTop"] = "(w:DataToolTipHeaderRowMargin.Top,p:DataToolTipHeaderRowMarginTop)Number:double";
			metadata["DataToolTipHeaderRowVisible"] = "Boolean";
			metadata["DataToolTipHeaderTextFontFamily"] = "(w:DataToolTipHeaderTextFontFamily/FontFamilyTransform,s:DataToolTipHeaderTextStyle/FontFamilyTransform,xam:DataToolTipHeaderTextFontFamily,wf:DataToolTipHeaderTextFontFamily,web:dataToolTipHeaderTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipHeaderTextFontSize"] = "(w:DataToolTipHeaderTextFontSize,s:DataToolTipHeaderTextStyle/FontSizeTransform,xam:DataToolTipHeaderTextFontSize,wf:DataToolTipHeaderTextFontSize,web:dataToolTipHeaderTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipHeaderTextFontStyle"] = "(w:DataToolTipHeaderTextFontStyle/FontStyleTransform,p:DataToolTipHeaderTextFontStyle/FontStyleTransform,wf:DataToolTipHeaderTextTextStyle/FontStyleTransform,s:DataToolTipHeaderTextStyle/FontStyleTransform,web:dataToolTipHeaderTextStyle/FontStyleTransform)String";
			metadata["DataToolTipHeaderTextFontWeight"] = "(w:DataToolTipHeaderTextFontWeight/FontWeightTransform,p:DataToolTipHeaderTextFontWeight/FontWeightTransform,s:DataToolTipHeaderTextStyle/FontWeightTransform,web:dataToolTipHeaderTextStyle/FontWeightTransform)String";
			metadata["DataToolTipGroupTextColor"] = "Brush";
			metadata["DataToolTipGroupTextMarginBottom"] = "(w:DataToolTipGroupTextMargin.Bottom,p:DataToolTipGroupTextMarginBottom)Number:double";
			metadata["DataToolTipGroupTextMarginLeft"] = "(w:DataToolTipGroupTextMargin.Left,p:DataToolTipGroupTextMarginLeft)Number:double";
			metadata["DataToolTipGroupTextMarginRight"] = "(w:DataToolTipGroupTextMargin.Right,p:DataToolTipGroupTextMarginRight)Number:double";
			metadata["DataToolTipGroupTextMarginTop"] = "(w:DataToolTipGroupTextMargin.Top,p:DataToolTipGroupTextMarginTop)Number:double";
			metadata["DataToolTipGroupRowMarginBottom"] = "(w:DataToolTipGroupRowMargin.Bottom,p:DataToolTipGroupRowMarginBottom)Number:double";
			metadata["DataToolTipGroupRowMarginLeft"] = "(w:DataToolTipGroupRowMargin.Left,p:DataToolTipGroupRowMarginLeft)Number:double";
			metadata["DataToolTipGroupRowMarginRight"] = "(w:DataToolTipGroupRowMargin.Right,p:DataToolTipGroupRowMarginRight)Number:double";
			metadata["DataToolTipGroupRowMarginTop"] = "(w:DataToolTipGroupRowMargin.Top,p:DataToolTipGroupRowMarginTop)Number:double";
			metadata["DataToolTipGroupRowVisible"] = "Boolean";
			metadata["DataToolTipGroupTextFontFamily"] = "(w:DataToolTipGroupTextFontFamily/FontFamilyTransform,s:DataToolTipGroupTextStyle/FontFamilyTransform,xam:DataToolTipGroupTextFontFamily,wf:DataToolTipGroupTextFontFamily,web:dataToolTipGroupTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipGroupTextFontSize"] = "(w:DataToolTipGroupTextFontSize,s:DataToolTipGroupTextStyle/FontSizeTransform,xam:DataToolTipGroupTextFontSize,wf:DataToolTipGroupTextFontSize,web:dataToolTipGroupTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipGroupTextFontStyle"] = "(w:DataToolTipGroupTextFontStyle/FontStyleTransform,p:DataToolTipGroupTextFontStyle/FontStyleTransform,wf:DataToolTipGroupTextTextStyle/FontStyleTransform,s:DataToolTipGroupTextStyle/FontStyleTransform,web:dataToolTipGroupTextStyle/FontStyleTransform)String";
			metadata["DataToolTipGroupTextFontWeight"] = "(w:DataToolTipGroupTextFontWeight/FontWeightTransform,p:DataToolTipGroupTextFontWeight/FontWeightTransform,s:DataToolTipGroupTextStyle/FontWeightTransform,web:dataToolTipGroupTextStyle/FontWeightTransform)String";
			metadata["DataToolTipSummaryTitleTextColor"] = "Brush";
			metadata["DataToolTipSummaryTitleTextFontFamily"] = "(w:DataToolTipSummaryTitleTextFontFamily/FontFamilyTransform,s:DataToolTipSummaryTitleTextStyle/FontFamilyTransform,xam:DataToolTipSummaryTitleTextFontFamily,wf:DataToolTipSummaryTitleTextFontFamily,web:dataToolTipSummaryTitleTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipSummaryTitleTextFontSize"] = "(w:DataToolTipSummaryTitleTextFontSize,s:DataToolTipSummaryTitleTextStyle/FontSizeTransform,xam:DataToolTipSummaryTitleTextFontSize,wf:DataToolTipSummaryTitleTextFontSize,web:dataToolTipSummaryTitleTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipSummaryTitleTextFontStyle"] = "(w:DataToolTipSummaryTitleTextFontStyle/FontStyleTransform,p:DataToolTipSummaryTitleTextFontStyle/FontStyleTransform,wf:DataToolTipSummaryTitleTextTextStyle/FontStyleTransform,s:DataToolTipSummaryTitleTextStyle/FontStyleTransform,web:dataToolTipSummaryTitleTextStyle/FontStyleTransform)String";
			metadata["DataToolTipSummaryTitleTextFontWeight"] = "(w:DataToolTipSummaryTitleTextFontWeight/FontWeightTransform,p:DataToolTipSummaryTitleTextFontWeight/FontWeightTransform,s:DataToolTipSummaryTitleTextStyle/FontWeightTransform,web:dataToolTipSummaryTitleTextStyle/FontWeightTransform)String";
			// The summary-type list puts Auto first and None last, with Total, Average, Min and
			// Max between them.
			metadata["DataToolTipSummaryType"] = "ExportedType:string:DataLegendSummaryType";
			metadata["DataToolTipSummaryType@names"] = "Auto;Total;Average;Min;Max;None";
			metadata["DataToolTipSummaryTitleText"] = "String";
			metadata["DataToolTipSummaryTitleTextMarginBottom"] = "(w:DataToolTipSummaryTitleTextMargin.Bottom,p:DataToolTipSummaryTitleTextMarginBottom)Number:double";
			metadata["DataToolTipSummaryTitleTextMarginLeft"] = "(w:DataToolTipSummaryTitleTextMargin.Left,p:DataToolTipSummaryTitleTextMarginLeft)Number:double";
			metadata["DataToolTipSummaryTitleTextMarginRight"] = "(w:DataToolTipSummaryTitleTextMargin.Right,p:DataToolTipSummaryTitleTextMarginRight)Number:double";
			metadata["DataToolTipSummaryTitleTextMarginTop"] = "(w:DataToolTipSummaryTitleTextMargin.Top,p:DataToolTipSummaryTitleTextMarginTop)Number:double";
			metadata["DataToolTipSummaryRowMarginBottom"] = "(w:DataToolTipSummaryRowMargin.Bottom,p:DataToolTipSummaryRowMarginBottom)Number:double";
			metadata["DataToolTipSummaryRowMarginLeft"] = "(w:DataToolTipSummaryRowMargin.Left,p:DataToolTipSummaryRowMarginLeft)Number:double";
			metadata["DataToolTipSummaryRowMarginRight"] = "(w:DataToolTipSummaryRowMargin.Right,p:DataToolTipSummaryRowMarginRight)Number:double";
			metadata["DataToolTipSummaryRowMarginTop"] = "(w:DataToolTipSummaryRowMargin.Top,p:DataToolTipSummaryRowMarginTop)Number:double";
			metadata["DataToolTipSummaryValueTextColor"] = "Brush";
			metadata["DataToolTipSummaryValueTextFontFamily"] = "(w:DataToolTipSummaryValueTextFontFamily/FontFamilyTransform,s:DataToolTipSummaryValueTextStyle/FontFamilyTransform,xam:DataToolTipSummaryValueTextFontFamily,wf:DataToolTipSummaryValueTextFontFamily,web:dataToolTipSummaryValueTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipSummaryValueTextFontSize"] = "(w:DataToolTipSummaryValueTextFontSize,s:DataToolTipSummaryValueTextStyle/FontSizeTransform,xam:DataToolTipSummaryValueTextFontSize,wf:DataToolTipSummaryValueTextFontSize,web:dataToolTipSummaryValueTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipSummaryValueTextFontStyle"] = "(w:DataToolTipSummaryValueTextFontStyle/FontStyleTransform,p:DataToolTipSummaryValueTextFontStyle/FontStyleTransform,wf:DataToolTipSummaryValueTextTextStyle/FontStyleTransform,s:DataToolTipSummaryValueTextStyle/FontStyleTransform,web:dataToolTipSummaryValueTextStyle/FontStyleTransform)String";
			metadata["DataToolTipSummaryValueTextFontWeight"] = "(w:DataToolTipSummaryValueTextFontWeight/FontWeightTransform,p:DataToolTipSummaryValueTextFontWeight/FontWeightTransform,s:DataToolTipSummaryValueTextStyle/FontWeightTransform,web:dataToolTipSummaryValueTextStyle/FontWeightTransform)String";
			metadata["DataToolTipSummaryLabelText"] = "String";
			metadata["DataToolTipSummaryLabelTextColor"] = "Brush";
			metadata["DataToolTipSummaryLabelTextFontFamily"] = "(w:DataToolTipSummaryLabelTextFontFamily/FontFamilyTransform,s:DataToolTipSummaryLabelTextStyle/FontFamilyTransform,xam:DataToolTipSummaryLabelTextFontFamily,wf:DataToolTipSummaryLabelTextFontFamily,web:dataToolTipSummaryLabelTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipSummaryLabelTextFontSize"] = "(w:DataToolTipSummaryLabelTextFontSize,s:DataToolTipSummaryLabelTextStyle/FontSizeTransform,xam:DataToolTipSummaryLabelTextFontSize,wf:DataToolTipSummaryLabelTextFontSize,web:dataToolTipSummaryLabelTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipSummaryLabelTextFontStyle"] = "(w:DataToolTipSummaryLabelTextFontStyle/FontStyleTransform,p:DataToolTipSummaryLabelTextFontStyle/FontStyleTransform,wf:DataToolTipSummaryLabelTextTextStyle/FontStyleTransform,s:DataToolTipSummaryLabelTextStyle/FontStyleTransform,web:dataToolTipSummaryLabelTextStyle/FontStyleTransform)String";
			metadata["DataToolTipSummaryLabelTextFontWeight"] = "(w:DataToolTipSummaryLabelTextFontWeight/FontWeightTransform,p:DataToolTipSummaryLabelTextFontWeight/FontWeightTransform,s:DataToolTipSummaryLabelTextStyle/FontWeightTransform,web:dataToolTipSummaryLabelTextStyle/FontWeightTransform)String";
			metadata["DataToolTipSummaryUnitsText"] = "String";
			metadata["DataToolTipSummaryUnitsTextColor"] = "Brush";
			metadata["DataToolTipSummaryUnitsTextFontFamily"] = "(w:DataToolTipSummaryUnitsTextFontFamily/FontFamilyTransform,s:DataToolTipSummaryUnitsTextStyle/FontFamilyTransform,xam:DataToolTipSummaryUnitsTextFontFamily,wf:DataToolTipSummaryUnitsTextFontFamily,web:dataToolTipSummaryUnitsTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipSummaryUnitsTextFontSize"] = "(w:DataToolTipSummaryUnitsTextFontSize,s:DataToolTipSummaryUnitsTextStyle/FontSizeTransform,xam:DataToolTipSummaryUnitsTextFontSize,wf:DataToolTipSummaryUnitsTextFontSize,web:dataToolTipSummaryUnitsTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipSummaryUnitsTextFontStyle"] = "(w:DataToolTipSummaryUnitsTextFontStyle/FontStyleTransform,p:DataToolTipSummaryUnitsTextFontStyle/FontStyleTransform,wf:DataToolTipSummaryUnitsTextTextStyle/FontStyleTransform,s:DataToolTipSummaryUnitsTextStyle/FontStyleTransform,web:dataToolTipSummaryUnitsTextStyle/FontStyleTransform)String";
			metadata["DataToolTipSummaryUnitsTextFontWeight"] = "(w:DataToolTipSummaryUnitsTextFontWeight/FontWeightTransform,p:DataToolTipSummaryUnitsTextFontWeight/FontWeightTransform,s:DataToolTipSummaryUnitsTextStyle/FontWeightTransform,web:dataToolTipSummaryUnitsTextStyle/FontWeightTransform)String";
			metadata["DataToolTipBadgeMarginBottom"] = "(w:DataToolTipBadgeMargin.Bottom,p:DataToolTipBadgeMarginBottom)Number:double";
			metadata["DataToolTipBadgeMarginLeft"] = "(w:DataToolTipBadgeMargin.Left,p:DataToolTipBadgeMarginLeft)Number:double";
			metadata["DataToolTipBadgeMarginRight"] = "(w:DataToolTipBadgeMargin.Right,p:DataToolTipBadgeMarginRight)Number:double";
			metadata["DataToolTipBadgeMarginTop"] = "(w:DataToolTipBadgeMargin.Top,p:DataToolTipBadgeMarginTop)Number:double";
			// The badge shape reuses the LegendItemBadgeShape enum, and its @names string matches
			// the LegendItemBadgeShape@names entry further down character for character. The two
			// are stored as separate keys, so editing one does not change the other.
			metadata["DataToolTipBadgeShape"] = "ExportedType:string:LegendItemBadgeShape";
			metadata["DataToolTipBadgeShape@names"] = "Automatic;Circle;Line;Square;Marker;Bar;Column;Hidden";
			// The units display mode here and the label display mode below name different enum
			// types but carry the same three names: Auto, Visible and Hidden.
			metadata["DataToolTipUnitsDisplayMode"] = "ExportedType:string:DataLegendUnitsMode";
			metadata["DataToolTipUnitsDisplayMode@names"] = "Auto;Visible;Hidden";
			metadata["DataToolTipUnitsText"] = "String";
			metadata["DataToolTipUnitsTextColor"] = "Brush";
			metadata["DataToolTipUnitsTextMarginBottom"] = "(w:DataToolTipUnitsTextMargin.Bottom,p:DataToolTipUnitsTextMarginBottom)Number:double";
			metadata["DataToolTipUnitsTextMarginLeft"] = "(w:DataToolTipUnitsTextMargin.Left,p:DataToolTipUnitsTextMarginLeft)Number:double";
			metadata["DataToolTipUnitsTextMarginRight"] = "(w:DataToolTipUnitsTextMargin.Right,p:DataToolTipUnitsTextMarginRight)Number:double";
			metadata["DataToolTipUnitsTextMarginTop"] = "(w:DataToolTipUnitsTextMargin.Top,p:DataToolTipUnitsTextMarginTop)Number:double";
			metadata["DataToolTipUnitsTextFontFamily"] = "(w:DataToolTipUnitsTextFontFamily/FontFamilyTransform,s:DataToolTipUnitsTextStyle/FontFamilyTransform,xam:DataToolTipUnitsTextFontFamily,wf:DataToolTipUnitsTextFontFamily,web:dataToolTipUnitsTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipUnitsTextFontSize"] = "(w:DataToolTipUnitsTextFontSize,s:DataToolTipUnitsTextStyle/FontSizeTransform,xam:DataToolTipUnitsTextFontSize,wf:DataToolTipUnitsTextFontSize,web:dataToolTipUnitsTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipUnitsTextFontStyle"] = "(w:DataToolTipUnitsTextFontStyle/FontStyleTransform,p:DataToolTipUnitsTextFontStyle/FontStyleTransform,wf:DataToolTipUnitsTextTextStyle/FontStyleTransform,s:DataToolTipUnitsTextStyle/FontStyleTransform,web:dataToolTipUnitsTextStyle/FontStyleTransform)String";
			metadata["DataToolTipUnitsTextFontWeight"] = "(w:DataToolTipUnitsTextFontWeight/FontWeightTransform,p:DataToolTipUnitsTextFontWeight/FontWeightTransform,s:DataToolTipUnitsTextStyle/FontWeightTransform,web:dataToolTipUnitsTextStyle/FontWeightTransform)String";
			metadata["DataToolTipTitleTextMarginBottom"] = "(w:DataToolTipTitleTextMargin.Bottom,p:DataToolTipTitleTextMarginBottom)Number:double";
			metadata["DataToolTipTitleTextMarginLeft"] = "(w:DataToolTipTitleTextMargin.Left,p:DataToolTipTitleTextMarginLeft)Number:double";
			metadata["DataToolTipTitleTextMarginRight"] = "(w:DataToolTipTitleTextMargin.Right,p:DataToolTipTitleTextMarginRight)Number:double";
			metadata["DataToolTipTitleTextMarginTop"] = "(w:DataToolTipTitleTextMargin.Top,p:DataToolTipTitleTextMarginTop)Number:double";
			metadata["DataToolTipTitleTextColor"] = "Brush";
			metadata["DataToolTipTitleTextFontFamily"] = "(w:DataToolTipTitleTextFontFamily/FontFamilyTransform,s:DataToolTipTitleTextStyle/FontFamilyTransform,xam:DataToolTipTitleTextFontFamily,wf:DataToolTipTitleTextFontFamily,web:dataToolTipTitleTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipTitleTextFontSize"] = "(w:DataToolTipTitleTextFontSize,s:DataToolTipTitleTextStyle/FontSizeTransform,xam:DataToolTipTitleTextFontSize,wf:DataToolTipTitleTextFontSize,web:dataToolTipTitleTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipTitleTextFontStyle"] = "(w:DataToolTipTitleTextFontStyle/FontStyleTransform,p:DataToolTipTitleTextFontStyle/FontStyleTransform,wf:DataToolTipTitleTextTextStyle/FontStyleTransform,s:DataToolTipTitleTextStyle/FontStyleTransform,web:dataToolTipTitleTextStyle/FontStyleTransform)String";
			metadata["DataToolTipTitleTextFontWeight"] = "(w:DataToolTipTitleTextFontWeight/FontWeightTransform,p:DataToolTipTitleTextFontWeight/FontWeightTransform,s:DataToolTipTitleTextStyle/FontWeightTransform,web:dataToolTipTitleTextStyle/FontWeightTransform)String";
			metadata["DataToolTipLabelDisplayMode"] = "ExportedType:string:DataLegendLabelMode";
			metadata["DataToolTipLabelDisplayMode@names"] = "Auto;Visible;Hidden";
			metadata["DataToolTipLabelTextColor"] = "Brush";
			metadata["DataToolTipLabelTextMarginBottom"] = "(w:DataToolTipLabelTextMargin.Bottom,p:DataToolTipLabelTextMarginBottom)Number:double";
			metadata["DataToolTipLabelTextMarginLeft"] = "(w:DataToolTipLabelTextMargin.Left,p:DataToolTipLabelTextMarginLeft)Number:double";
			metadata["DataToolTipLabelTextMarginRight"] = "(w:DataToolTipLabelTextMargin.Right,p:DataToolTipLabelTextMarginRight)Number:double";
			metadata["DataToolTipLabelTextMarginTop"] = "(w:DataToolTipLabelTextMargin.Top,p:DataToolTipLabelTextMarginTop)Number:double";
			metadata["DataToolTipLabelTextFontFamily"] = "(w:DataToolTipLabelTextFontFamily/FontFamilyTransform,s:DataToolTipLabelTextStyle/FontFamilyTransform,xam:DataToolTipLabelTextFontFamily,wf:DataToolTipLabelTextFontFamily,web:dataToolTipLabelTextStyle/FontFamilyTransform)String";
			metadata["DataToolTipLabelTextFontSize"] = "(w:DataToolTipLabelTextFontSize,s:DataToolTipLabelTextStyle/FontSizeTransform,xam:DataToolTipLabelTextFontSize,wf:DataToolTipLabelTextFontSize,web:dataToolTipLabelTextStyle/FontSizeTransform)Number:double";
			metadata["DataToolTipLabelTextFontStyle"] = "(w:DataToolTipLabelTextFontStyle/FontStyleTransform,p:DataToolTipLabelTextFontStyle/FontStyleTransform,wf:DataToolTipLabelTextTextStyle/FontStyleTransform,s:DataToolTipLabelTextStyle/FontStyleTransform,web:dataToolTipLabelTextStyle/FontStyleTransform)String";
			metadata["DataToolTipLabelTextFontWeight"] = "(w:DataToolTipLabelTextFontWeight/FontWeightTransform,p:DataToolTipLabelTextFontWeight/FontWeightTransform,s:DataToolTipLabelTextStyle/FontWeightTransform,web:dataToolTipLabelTextStyle/FontWeightTransform)String";
			// Sort, group-sort and group descriptions all use the ChartSortDescription collection
			// descriptor. Filters and highlight filters share the FilterExpression descriptor, and
			// summaries use ChartSummaryDescription. Each of these six keys has an Initial
			// counterpart further down with the same descriptor.
			metadata["SortDescriptions"] = "Collection:ChartSortDescription:ChartSortDescriptionCollection:ChartSortDescription";
			metadata["GroupSortDescriptions"] = "Collection:ChartSortDescription:ChartSortDescriptionCollection:ChartSortDescription";
			metadata["GroupDescriptions"] = "Collection:ChartSortDescription:ChartSortDescriptionCollection:ChartSortDescription";
			metadata["FilterExpressions"] = "Collection:FilterExpression:FilterExpressionCollection:FilterExpression";
			metadata["HighlightFilterExpressions"] = "Collection:FilterExpression:FilterExpressionCollection:FilterExpression";
			metadata["SummaryDescriptions"] = "Collection:ChartSummaryDescription:ChartSummaryDescriptionCollection:ChartSummaryDescription";

			// SelectionMode and FocusMode both name SeriesSelectionMode and carry identical
			// twelve-name lists, from Auto to ThickOutline.
			metadata["SelectionMode"] = "ExportedType:string:SeriesSelectionMode";
			metadata["SelectionMode@names"] = "Auto;None;Brighten;FadeOthers;GrayscaleOthers;FocusColorThickOutline;FocusColorOutline;SelectionColorThickOutline;SelectionColorOutline;FocusColorFill;SelectionColorFill;ThickOutline";
			metadata["FocusMode"] = "ExportedType:string:SeriesSelectionMode";
			metadata["FocusMode@names"] = "Auto;None;Brighten;FadeOthers;GrayscaleOthers;FocusColorThickOutline;FocusColorOutline;SelectionColorThickOutline;SelectionColorOutline;FocusColorFill;SelectionColorFill;ThickOutline";
			metadata["SelectionBrush"] = "Brush";
			metadata["FocusBrush"] = "Brush";
			// The selection-behavior list has eight names, starting with Auto and followed by
			// per-data-item, per-series-and-data-item and per-series variants.
			metadata["SelectionBehavior"] = "ExportedType:string:SeriesSelectionBehavior";
			metadata["SelectionBehavior@names"] = "Auto;PerDataItemMultiSelect;PerDataItemSingleSelect;PerSeriesAndDataItemMultiSelect;PerSeriesAndDataItemSingleSelect;PerSeriesAndDataItemGlobalSingleSelect;PerSeriesMultiSelect;PerSeriesSingleSelect";
			// Selected and focused items share the same descriptor: a collection of ChartSelection
			// held in ChartSelectedItemCollection.
			metadata["SelectedSeriesItems"] = "Collection:ChartSelection:ChartSelectedItemCollection:ChartSelection";
			metadata["FocusedSeriesItems"] = "Collection:ChartSelection:ChartSelectedItemCollection:ChartSelection";
			metadata["InitialSortDescriptions"] = "Collection:ChartSortDescription:ChartSortDescriptionCollection:ChartSortDescription";
			metadata["InitialGroupSortDescriptions"] = "Collection:ChartSortDescription:ChartSortDescriptionCollection:ChartSortDescription";
			metadata["InitialGroupDescriptions"] = "Collection:ChartSortDescription:ChartSortDescriptionCollection:ChartSortDescription";
			metadata["InitialFilterExpressions"] = "Collection:FilterExpression:FilterExpressionCollection:FilterExpression";
			metadata["InitialHighlightFilterExpressions"] = "Collection:FilterExpression:FilterExpressionCollection:FilterExpression";
			metadata["InitialSummaryDescriptions"] = "Collection:ChartSummaryDescription:ChartSummaryDescriptionCollection:ChartSummaryDescription";
			// Six String-kind keys sit beside the collection-typed Initial keys above. The table
			// records both forms and does not relate them to each other.
			metadata["InitialSorts"] = "String";
			metadata["GroupSorts"] = "String";
			metadata["InitialGroups"] = "String";
			metadata["InitialFilter"] = "String";
			metadata["InitialHighlightFilter"] = "String";
			metadata["InitialSummaries"] = "String";
			// The two DataSource entries here and the highlighted pair two lines down are
			// temporary. RegisterOtherMetadata, called at the end of this method, reassigns all
			// four keys, so changing only these lines does not change the final table.
			metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource,s:DataSource,k:DataSource,wf:ItemsSource)DataRef::object";
			metadata["DataSource"] = "(w:ItemsSource,xam:ItemsSource,p:ItemsSource)ExportedType:BaseDataSource:BaseDataSource";
			metadata["HighlightedDataSourceRef"] = "(w:HighlightedItemsSource,xam:HighlightedItemsSource,s:HighlightedDataSource,k:HighlightedDataSource,wf:HighlightedItemsSource)DataRef::object";
			metadata["HighlightedDataSource"] = "(w:HighlightedItemsSource,xam:HighlightedItemsSource,p:HighlightedItemsSource)ExportedType:BaseDataSource:BaseDataSource";
			metadata["IncludedProperties"] = "Array:string";
			metadata["ExcludedProperties"] = "Array:string";
			// BrushCollection:string is used for the series palette keys, both the settable
			// Brushes and Outlines and their Actual variants. It is used again later for the
			// marker, trend-line and value-line brushes.
			metadata["Brushes"] = "BrushCollection:string";
			metadata["Outlines"] = "BrushCollection:string";
			metadata["ActualBrushes"] = "BrushCollection:string";
			metadata["ActualOutlines"] = "BrushCollection:string";
			// This DataRef descriptor has an empty middle segment (two adjacent colons) and ends
			// in object, like the data-source refs. LegendRef lists only w and p pairs, both
			// targeting Legend.
			metadata["LegendRef"] = "(w:Legend,p:Legend)DataRef::object";
			metadata["IsHorizontalZoomEnabled"] = "Boolean";
			metadata["IsVerticalZoomEnabled"] = "Boolean";
			metadata["ShouldDisplayMockData"] = "Boolean";
			metadata["ShouldUseSkeletonStyleForMockData"] = "Boolean";
			metadata["ShouldSimulateHoverMoveCrosshairPoint"] = "Boolean";
			metadata["HighlightedValuesDisplayMode"] = "ExportedType:string:SeriesHighlightedValuesDisplayMode";
			metadata["HighlightedValuesDisplayMode@names"] = "Auto;Hidden;Overlay";
			metadata["IsSeriesHighlightingEnabled"] = "Boolean";
			// Both legend-item visibility keys name the Visibility enum with two members, Visible
			// and Collapsed.
			metadata["HighlightedLegendItemVisibility"] = "ExportedType:string:Visibility";
			metadata["HighlightedLegendItemVisibility@names"] = "Visible;Collapsed";
			metadata["LegendItemVisibility"] = "ExportedType:string:Visibility";
			metadata["LegendItemVisibility@names"] = "Visible;Collapsed";
			// Rect is a kind with no type segment and appears only here. The minimum width and
			// height keys near the scrollbar block are plain doubles.
			metadata["WindowRect"] = "Rect";
			// The key ChartTitle maps to Title under w, xam and p, so key and target names differ
			// here. Subtitle, on the next line, has no prefix list.
			metadata["ChartTitle"] = "(w:Title,xam:Title,p:Title)String";
			metadata["Subtitle"] = "String";
			// Title and subtitle alignment both name HorizontalAlignment with four names: Left,
			// Center, Right and Stretch.
			metadata["TitleAlignment"] = "ExportedType:string:HorizontalAlignment";
			metadata["TitleAlignment@names"] = "Left;Center;Right;Stretch";
			metadata["SubtitleAlignment"] = "ExportedType:string:HorizontalAlignment";
			metadata["SubtitleAlignment@names"] = "Left;Center;Right;Stretch";
			metadata["UnknownValuePlotting"] = "ExportedType:string:UnknownValuePlotting";
			metadata["UnknownValuePlotting@names"] = "LinearInterpolate;DontPlot";
			metadata["Resolution"] = "Number:double";
			metadata["Thickness"] = "Number:double";
			metadata["OutlineMode"] = "ExportedType:string:SeriesOutlineMode";
			metadata["OutlineMode@names"] = "Auto;Visible;Collapsed";
			metadata["MarkerOutlineMode"] = "ExportedType:string:MarkerOutlineMode";
			metadata["MarkerOutlineMode@names"] = "Auto;Normal;MatchMarkerBrush";
			metadata["MarkerFillMode"] = "ExportedType:string:MarkerFillMode";
			metadata["MarkerFillMode@names"] = "Auto;Normal;MatchMarkerOutline";
			metadata["MarkerFillOpacity"] = "Number:double";
			metadata["MarkerThickness"] = "Number:double";
			// MarkerTypes combines a collection descriptor with an @names list. The element
			// segment is string, the last segment is MarkerType, and the list runs from Unset
			// through Hidden.
			metadata["MarkerTypes"] = "Collection:string:MarkerTypeCollection:MarkerType";
			metadata["MarkerTypes@names"] = "Unset;None;Automatic;Circle;Triangle;Pyramid;Square;Diamond;Pentagon;Hexagon;Tetragram;Pentagram;Hexagram;Hidden";
			// The automatic-behavior list starts with CircleSmart rather than Auto, and from
			// Circle onward it repeats the marker shape names used by MarkerTypes.
			metadata["MarkerAutomaticBehavior"] = "ExportedType:string:MarkerAutomaticBehavior";
			metadata["MarkerAutomaticBehavior@names"] = "CircleSmart;None;SmartIndexed;Indexed;Circle;Triangle;Pyramid;Square;Diamond;Pentagon;Hexagon;Tetragram;Pentagram;Hexagram";
			metadata["MarkerBrushes"] = "BrushCollection:string";
			metadata["MarkerOutlines"] = "BrushCollection:string";
			metadata["MarkerMaxCount"] = "Number:int";
			metadata["AreaFillOpacity"] = "Number:double";
			metadata["AnimateSeriesWhenAxisRangeChanges"] = "Boolean";
			metadata["TrendLineBrushes"] = "BrushCollection:string";
			// The single TrendLineType key and the TrendLineTypes collection carry the same
			// fourteen names, starting with None. Neither list has an Auto member.
			metadata["TrendLineType"] = "ExportedType:string:TrendLineType";
			metadata["TrendLineType@names"] = "None;LinearFit;QuadraticFit;CubicFit;QuarticFit;QuinticFit;LogarithmicFit;ExponentialFit;PowerLawFit;SimpleAverage;ExponentialAverage;ModifiedAverage;CumulativeAverage;WeightedAverage";
			metadata["TrendLineThickness"] = "Number:double";
			metadata["TrendLineTypes"] = "Collection:string:TrendLineTypeCollection:TrendLineType";
			metadata["TrendLineTypes@names"] = "None;LinearFit;QuadraticFit;CubicFit;QuarticFit;QuinticFit;LogarithmicFit;ExponentialFit;PowerLawFit;SimpleAverage;ExponentialAverage;ModifiedAverage;CumulativeAverage;WeightedAverage";
			metadata["TrendLineLayerUseLegend"] = "Boolean";
			metadata["AlignsGridLinesToPixels"] = "Boolean";
			// Plot-area margins are four doubles. Each of the three plot-area margin mode lists
			// below begins with Auto and ends with None.
			metadata["PlotAreaMarginLeft"] = "Number:double";
			metadata["PlotAreaMarginTop"] = "Number:double";
			metadata["PlotAreaMarginRight"] = "Number:double";
			metadata["PlotAreaMarginBottom"] = "Number:double";
			// The three dismiss delays use Number:int, like the transition durations at the top of
			// the method.
			metadata["HighlightingDismissDelayMilliseconds"] = "Number:int";
			metadata["FocusDismissDelayMilliseconds"] = "Number:int";
			metadata["SelectionDismissDelayMilliseconds"] = "Number:int";
			metadata["ComputedPlotAreaMarginMode"] = "ExportedType:string:ComputedPlotAreaMarginMode";
			metadata["ComputedPlotAreaMarginMode@names"] = "Auto;Series;None";
			metadata["SeriesPlotAreaMarginHorizontalMode"] = "ExportedType:string:SeriesPlotAreaMarginHorizontalMode";
			metadata["SeriesPlotAreaMarginHorizontalMode@names"] = "Auto;LeftMarginRightMargin;LeftBufferRightBuffer;LeftMarginRightBuffer;LeftBufferRightMargin;None";
			metadata["SeriesPlotAreaMarginVerticalMode"] = "ExportedType:string:SeriesPlotAreaMarginVerticalMode";
			metadata["SeriesPlotAreaMarginVerticalMode@names"] = "Auto;BottomMarginTopMargin;BottomBufferTopBuffer;BottomMarginTopBuffer;BottomBufferTopMargin;None";
			// HighlightingMode, HighlightingBehavior and LegendHighlightingMode each name their
			// own enum, and all three lists begin with Auto.
			metadata["HighlightingMode"] = "ExportedType:string:SeriesHighlightingMode";
			metadata["HighlightingMode@names"] = "Auto;None;BrightenSpecific;Brighten;FadeOthersSpecific;FadeOthers";
			metadata["HighlightingBehavior"] = "ExportedType:string:SeriesHighlightingBehavior";
			metadata["HighlightingBehavior@names"] = "Auto;DirectlyOver;NearestItems;NearestItemsRetainMainShapes;NearestItemsAndSeries";
			metadata["HighlightingFadeOpacity"] = "Number:double";
			metadata["LegendHighlightingMode"] = "ExportedType:string:LegendHighlightingMode";
			metadata["LegendHighlightingMode@names"] = "Auto;None;MatchSeries";
			metadata["LegendItemBadgeShape"] = "ExportedType:string:LegendItemBadgeShape";
			metadata["LegendItemBadgeShape@names"] = "Automatic;Circle;Line;Square;Marker;Bar;Column;Hidden";
			metadata["LegendItemBadgeMode"] = "ExportedType:string:LegendItemBadgeMode";
			metadata["LegendItemBadgeMode@names"] = "Simplified;MatchSeries";
			metadata["TrendLinePeriod"] = "Number:int";
			// ToolTipType begins with Default instead of Auto, and its five names end with Data.
			metadata["ToolTipType"] = "ExportedType:string:ToolTipType";
			metadata["ToolTipType@names"] = "Default;Item;Category;None;Data";
			// The crosshair keys mix a five-name enum, Boolean switches, Brush keys for the line
			// strokes and the axis annotation backgrounds and text, and int precisions for the X
			// and Y annotation text.
			metadata["CrosshairsDisplayMode"] = "ExportedType:string:CrosshairsDisplayMode";
			metadata["CrosshairsDisplayMode@names"] = "Auto;None;Horizontal;Vertical;Both";
			metadata["CrosshairsSnapToData"] = "Boolean";
			metadata["CrosshairsLineVerticalStroke"] = "Brush";
			metadata["CrosshairsLineThickness"] = "Number:double";
			metadata["CrosshairsLineHorizontalStroke"] = "Brush";
			metadata["CrosshairsAnnotationEnabled"] = "Boolean";
			metadata["CrosshairsSkipZeroValueFragments"] = "Boolean";
			metadata["CrosshairsSkipInvalidData"] = "Boolean";
			metadata["CrosshairsAnnotationXAxisBackground"] = "Brush";
			metadata["CrosshairsAnnotationYAxisBackground"] = "Brush";
			metadata["CrosshairsAnnotationXAxisTextColor"] = "Brush";
			metadata["CrosshairsAnnotationYAxisTextColor"] = "Brush";
			metadata["CrosshairsAnnotationXAxisPrecision"] = "Number:int";
			metadata["CrosshairsAnnotationYAxisPrecision"] = "Number:int";
			metadata["ShouldAvoidAxisAnnotationCollisions"] = "Boolean";
			metadata["ShouldPanOnMaximumZoom"] = "Boolean";
			metadata["FinalValueAnnotationsVisible"] = "Boolean";
			metadata["FinalValueAnnotationsBackground"] = "Brush";
			metadata["FinalValueAnnotationsTextColor"] = "Brush";
			metadata["FinalValueAnnotationsPrecision"] = "Number:int";
			metadata["AutoCalloutsVisible"] = "Boolean";
			metadata["CalloutsVisible"] = "Boolean";
			metadata["CalloutStyleUpdatingEventEnabled"] = "Boolean";
			metadata["UseValueForAutoCalloutLabels"] = "Boolean";
			// The callout collision list has eight names, from Auto to RadialCenter.
			metadata["CalloutCollisionMode"] = "ExportedType:string:CalloutCollisionMode";
			metadata["CalloutCollisionMode@names"] = "Auto;SimulatedAnnealing;Greedy;GreedyCenterOfMass;RadialBestFit;RadialInsideEnd;RadialOutsideEnd;RadialCenter";
			metadata["CalloutsUseItemColorForFill"] = "Boolean";
			metadata["CalloutsUseItemColorForOutline"] = "Boolean";
			metadata["CalloutsUseAutoContrastingLabelColors"] = "Boolean";
			metadata["CalloutsStrokeThickness"] = "Number:double";
			metadata["CalloutsBackground"] = "Brush";
			metadata["CalloutsOutline"] = "Brush";
			metadata["CalloutsTextColor"] = "Brush";
			metadata["CalloutsLightTextColor"] = "Brush";
			metadata["CalloutsDarkTextColor"] = "Brush";
			metadata["CalloutsLeaderBrush"] = "Brush";
			metadata["CalloutsAutoLabelPrecision"] = "Number:int";
			// This key lists only w, xam and wf pairs. The wf target is CalloutsDataSource, while
			// w and xam target CalloutsItemsSource. RegisterOtherMetadata does not touch this key,
			// so this value is final.
			metadata["CalloutsDataSourceRef"] = "(w:CalloutsItemsSource,xam:CalloutsItemsSource,wf:CalloutsDataSource)DataRef::object";
			// Uses the same collection-plus-@names shape as MarkerTypes, with eight allowed
			// positions.
			metadata["CalloutsAllowedPositions"] = "Collection:string:CalloutPlacementPositionsCollection:CalloutPlacementPositions";
			metadata["CalloutsAllowedPositions@names"] = "Top;Left;Right;Bottom;TopLeft;TopRight;BottomLeft;BottomRight";
			metadata["CalloutsXMemberPath"] = "String";
			metadata["CalloutsYMemberPath"] = "String";
			metadata["CalloutsLabelMemberPath"] = "String";
			metadata["CalloutsContentMemberPath"] = "String";
			// Callout fonts follow the tooltip font pattern. The s and web targets are
			// CalloutsTextStyle and calloutsTextStyle, and for font style the wf pair also targets
			// CalloutsTextStyle.
			metadata["CalloutsFontFamily"] = "(w:CalloutsFontFamily/FontFamilyTransform,s:CalloutsTextStyle/FontFamilyTransform,xam:CalloutsFontFamily,wf:CalloutsFontFamily,web:calloutsTextStyle/FontFamilyTransform)String";
			metadata["CalloutsFontSize"] = "(w:CalloutsFontSize,s:CalloutsTextStyle/FontSizeTransform,xam:CalloutsFontSize,wf:CalloutsFontSize,web:calloutsTextStyle/FontSizeTransform)Number:double";
			metadata["CalloutsFontStyle"] = "(w:CalloutsFontStyle/FontStyleTransform,p:CalloutsFontStyle/FontStyleTransform,wf:CalloutsTextStyle/FontStyleTransform,s:CalloutsTextStyle/FontStyleTransform,web:calloutsTextStyle/FontStyleTransform)String";
			metadata["CalloutsFontWeight"] = "(w:CalloutsFontWeight/FontWeightTransform,p:CalloutsFontWeight/FontWeightTransform,s:CalloutsTextStyle/FontWeightTransform,web:calloutsTextStyle/FontWeightTransform)String";
			// ValueLines is a collection of ValueLayerValueMode items with seven names. Its
			// brushes and thickness keys follow, and SeriesValueLayerUseLegend is a separate flag.
			metadata["ValueLines"] = "Collection:string:ValueModeCollection:ValueLayerValueMode";
			metadata["ValueLines@names"] = "Auto;Minimum;Maximum;Average;GlobalMinimum;GlobalMaximum;GlobalAverage";
			metadata["ValueLinesBrushes"] = "BrushCollection:string";
			metadata["ValueLinesThickness"] = "Number:double";
			metadata["SeriesValueLayerUseLegend"] = "Boolean";
			// Horizontal and vertical scrollbars get parallel key sets. Both modes name
			// SeriesViewerScrollbarMode with the same four names. The positions use separate
			// enums, InsideBottom/InsideTop against InsideLeft/InsideRight. The size keys differ
			// only in Height for horizontal and Width for vertical.
			metadata["HorizontalViewScrollbarMode"] = "ExportedType:string:SeriesViewerScrollbarMode";
			metadata["HorizontalViewScrollbarMode@names"] = "None;Fading;FadeToLine;Persistent";
			metadata["VerticalViewScrollbarMode"] = "ExportedType:string:SeriesViewerScrollbarMode";
			metadata["VerticalViewScrollbarMode@names"] = "None;Fading;FadeToLine;Persistent";
			metadata["HorizontalViewScrollbarPosition"] = "ExportedType:string:SeriesViewerHorizontalScrollbarPosition";
			metadata["HorizontalViewScrollbarPosition@names"] = "Auto;InsideBottom;InsideTop";
			metadata["VerticalViewScrollbarPosition"] = "ExportedType:string:SeriesViewerVerticalScrollbarPosition";
			metadata["VerticalViewScrollbarPosition@names"] = "Auto;InsideLeft;InsideRight";
			metadata["HorizontalViewScrollbarFill"] = "Brush";
			metadata["HorizontalViewScrollbarOutline"] = "Brush";
			metadata["HorizontalViewScrollbarStrokeThickness"] = "Number:double";
			metadata["HorizontalViewScrollbarMaxOpacity"] = "Number:double";
			metadata["HorizontalViewScrollbarCornerRadius"] = "Number:double";
			metadata["HorizontalViewScrollbarHeight"] = "Number:double";
			metadata["HorizontalViewScrollbarInset"] = "Number:double";
			metadata["HorizontalViewScrollbarTrackStartInset"] = "Number:double";
			metadata["HorizontalViewScrollbarTrackEndInset"] = "Number:double";
			metadata["HorizontalViewScrollbarShouldAddAutoTrackInsets"] = "Boolean";
			metadata["VerticalViewScrollbarFill"] = "Brush";
			metadata["VerticalViewScrollbarOutline"] = "Brush";
			metadata["VerticalViewScrollbarStrokeThickness"] = "Number:double";
			metadata["VerticalViewScrollbarMaxOpacity"] = "Number:double";
			metadata["VerticalViewScrollbarCornerRadius"] = "Number:double";
			metadata["VerticalViewScrollbarWidth"] = "Number:double";
			metadata["VerticalViewScrollbarInset"] = "Number:double";
			metadata["VerticalViewScrollbarTrackStartInset"] = "Number:double";
			metadata["VerticalViewScrollbarTrackEndInset"] = "Number:double";
			metadata["VerticalViewScrollbarShouldAddAutoTrackInsets"] = "Boolean";
			// The window-rect limits and the window-size limits are two separate pairs of doubles.
			metadata["WindowRectMinWidth"] = "Number:double";
			metadata["WindowRectMinHeight"] = "Number:double";
			metadata["WindowSizeMinWidth"] = "Number:double";
			metadata["WindowSizeMinHeight"] = "Number:double";
			metadata["IsUserAnnotationsEnabled"] = "Boolean";

			// Event entries come in pairs. The Ref key holds EventRef, a handler type and an event
			// name, and the event name is the key without Ref in lower camel case. The @args key
			// names the argument type. For SeriesAddedRef that gives ChartSeriesEventHandler,
			// seriesAdded and ChartSeriesEventArgs. Every args type listed here has a matching
			// Register call in EnsureMetadata.
			metadata["UserAnnotationInformationRequestedRef"] = "EventRef:UserAnnotationInformationRequestedEventHandler:userAnnotationInformationRequested";
			metadata["UserAnnotationInformationRequestedRef@args"] = "UserAnnotationInformationEventArgs";
			metadata["UserAnnotationToolTipContentUpdatingRef"] = "EventRef:UserAnnotationToolTipContentUpdatingEventHandler:userAnnotationToolTipContentUpdating";
			metadata["UserAnnotationToolTipContentUpdatingRef@args"] = "UserAnnotationToolTipContentUpdatingEventArgs";
			metadata["SeriesAddedRef"] = "EventRef:ChartSeriesEventHandler:seriesAdded";
			metadata["SeriesAddedRef@args"] = "ChartSeriesEventArgs";
			metadata["SeriesRemovedRef"] = "EventRef:ChartSeriesEventHandler:seriesRemoved";
			metadata["SeriesRemovedRef@args"] = "ChartSeriesEventArgs";
			metadata["SeriesPointerEnterRef"] = "EventRef:DomainChartSeriesPointerEventHandler:seriesPointerEnter";
			metadata["SeriesPointerEnterRef@args"] = "DomainChartSeriesPointerEventArgs";
			metadata["SeriesPointerLeaveRef"] = "EventRef:DomainChartSeriesPointerEventHandler:seriesPointerLeave";
			metadata["SeriesPointerLeaveRef@args"] = "DomainChartSeriesPointerEventArgs";
			metadata["SeriesPointerMoveRef"] = "EventRef:DomainChartSeriesPointerEventHandler:seriesPointerMove";
			metadata["SeriesPointerMoveRef@args"] = "DomainChartSeriesPointerEventArgs";
			metadata["SeriesPointerDownRef"] = "EventRef:DomainChartSeriesPointerEventHandler:seriesPointerDown";
			metadata["SeriesPointerDownRef@args"] = "DomainChartSeriesPointerEventArgs";
			metadata["SeriesPointerUpRef"] = "EventRef:DomainChartSeriesPointerEventHandler:seriesPointerUp";
			metadata["SeriesPointerUpRef@args"] = "DomainChartSeriesPointerEventArgs";
			metadata["SeriesClickRef"] = "EventRef:DomainChartSeriesPointerEventHandler:seriesClick";
			metadata["SeriesClickRef@args"] = "DomainChartSeriesPointerEventArgs";
			metadata["PlotAreaPointerEnterRef"] = "EventRef:DomainChartPlotAreaPointerEventHandler:plotAreaPointerEnter";
			metadata["PlotAreaPointerEnterRef@args"] = "DomainChartPlotAreaPointerEventArgs";
			metadata["PlotAreaPointerLeaveRef"] = "EventRef:DomainChartPlotAreaPointerEventHandler:plotAreaPointerLeave";
			metadata["PlotAreaPointerLeaveRef@args"] = "DomainChartPlotAreaPointerEventArgs";
			metadata["PlotAreaPointerMoveRef"] = "EventRef:DomainChartPlotAreaPointerEventHandler:plotAreaPointerMove";
			metadata["PlotAreaPointerMoveRef@args"] = "DomainChartPlotAreaPointerEventArgs";
			metadata["PlotAreaPointerDownRef"] = "EventRef:DomainChartPlotAreaPointerEventHandler:plotAreaPointerDown";
			metadata["PlotAreaPointerDownRef@args"] = "DomainChartPlotAreaPointerEventArgs";
			metadata["PlotAreaPointerUpRef"] = "EventRef:DomainChartPlotAreaPointerEventHandler:plotAreaPointerUp";
			metadata["PlotAreaPointerUpRef@args"] = "DomainChartPlotAreaPointerEventArgs";
			metadata["CalloutStyleUpdatingRef"] = "EventRef:CalloutStyleUpdatingEventHandler:calloutStyleUpdating";
			metadata["CalloutStyleUpdatingRef@args"] = "CalloutStyleUpdatingEventArgs";
			metadata["CalloutRenderStyleUpdatingRef"] = "EventRef:CalloutRenderStyleUpdatingEventHandler:calloutRenderStyleUpdating";
			metadata["CalloutRenderStyleUpdatingRef@args"] = "CalloutRenderStyleUpdatingEventArgs";
			metadata["CalloutLabelUpdatingRef"] = "EventRef:CalloutLabelUpdatingEventHandler:calloutLabelUpdating";
			metadata["CalloutLabelUpdatingRef@args"] = "CalloutLabelUpdatingEventArgs";
			// Selected-item and focused-item changes share one handler type and one args type and
			// differ only in key and event name.
			metadata["SelectedSeriesItemsChangedRef"] = "EventRef:SeriesViewerSelectedSeriesItemsChangedEventHandler:selectedSeriesItemsChanged";
			metadata["SelectedSeriesItemsChangedRef@args"] = "SeriesViewerSelectedSeriesItemsChangedEventArgs";
			metadata["FocusedSeriesItemsChangedRef"] = "EventRef:SeriesViewerSelectedSeriesItemsChangedEventHandler:focusedSeriesItemsChanged";
			metadata["FocusedSeriesItemsChangedRef@args"] = "SeriesViewerSelectedSeriesItemsChangedEventArgs";
			metadata["FilterStringErrorsParsingRef"] = "EventRef:FilterStringErrorsParsingEventHandler:filterStringErrorsParsing";
			metadata["FilterStringErrorsParsingRef@args"] = "FilterStringErrorsParsingEventArgs";
			// This call must stay last. It overwrites DataSourceRef, DataSource and their
			// highlighted counterparts; placed above those assignments, it would let the values
			// written in this method win instead.
			RegisterOtherMetadata(metadata);
		}

		/// <summary>
		/// Public entry point. It first ensures the shared table exists and that the context has
		/// had its dependent registrations. It then always registers the table under the fixed name
		/// "DomainChart", even when EnsureMetadata returned early because HasMetadata reported the
		/// dictionary.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			// The dictionary passed is the static instance itself, so a change made to it through
			// this reference would be visible to every later Register call and every context it is
			// given to.
			context.Register("DomainChart", _metadata);
		}
	}
}
