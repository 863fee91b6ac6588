/*
 * Builds one shared string-to-string table that describes the DataLegend description type, then
 * registers it with a TypeDescriptionContext along with a factory for DataLegendDescription.
 * Register first calls EnsureMetadata. On first use, EnsureMetadata fills the static table through
 * FillMetadata, which ends by calling RegisterOtherMetadata. Unless the context already reports
 * that table, EnsureMetadata then marks it seen and registers the three event-argument description
 * types named by the table's @args entries. Register then adds the constructor and the table under
 * "DataLegend", and DataLegendDescriptionModule forwards to the same entry point.
 */
using Infragistics.Controls.Charts;
using Infragistics.DependencyDescriptors;
using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace Infragistics.Controls.Description
{
    /// <summary>
    /// Static holder for the DataLegend metadata with no instance state; every call works on the
    /// single static dictionary below.
    /// </summary>
    public class DataLegendDescriptionMetadata
    {
        /// <summary>
        /// Built on the first EnsureMetadata call while still null and reused after that, so every
        /// context passed to Register receives this same dictionary instance.
        /// </summary>
        static Dictionary<string, string> _metadata;
        /// <summary>
        /// Adds the entries that are not plain members: _qualifiedName plus Width and Height. It
        /// runs as the last step of FillMetadata, so on any shared key its value replaces the
        /// earlier one, since indexer assignment overwrites rather than throws.
        /// </summary>
        static void RegisterOtherMetadata(Dictionary<string, string> metadata)
        {
          // Same Token:detail shape as the member entries, with the fully qualified control name
          // after the colon.
          metadata["_qualifiedName"] = "String:Infragistics.Controls.Charts.XamDataLegend";

// Width and Height are the only entries routed through DimensionTransform, and they are typed
// String rather than Number:double.
metadata["Width"] = "(w:Width/DimensionTransform,xam:Width/DimensionTransform)String";

metadata["Height"] = "(w:Height/DimensionTransform,xam:Height/DimensionTransform)String";

        }        
        
        /// <summary>
        /// Lazily creates the table, then consults the context: if HasMetadata reports the table it
        /// returns at once, otherwise it marks the table seen and registers the three
        /// event-argument types the table refers to.
        /// </summary>
        static void EnsureMetadata(TypeDescriptionContext context)
        {
            // Null only until the first call assigns it; nothing in this class resets it, so later
            // calls skip the fill.
            if (null == _metadata)
            {
                _metadata = new Dictionary<string, string>();
                // FillMetadata writes into the dictionary already stored in the field, so the
                // field is non-null even while it is being filled.
                FillMetadata(_metadata);
            }

            // This check runs on every call, including the first, and its early return skips both
            // MarkSeen and the nested Register calls.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            // Runs ahead of the nested Register calls, so the table is marked on this context even
            // if one of those calls throws.
            context.MarkSeen(_metadata);
            
            // These three types are the ones named by the @args entries of the summary,
            // row-styling and column-styling event references near the end of FillMetadata, so
            // registering DataLegend also registers their descriptions on the same context.
            DataLegendSummaryEventArgsDescriptionMetadata.Register(context);
            DataLegendStylingRowEventArgsDescriptionMetadata.Register(context);
            DataLegendStylingColumnEventArgsDescriptionMetadata.Register(context);
        }    
        
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
        	    // Every assignment uses the indexer, so a repeated key would silently replace the
        	    // earlier value rather than raise an error.
        	    metadata["ActualBadgesVisible"] = "Boolean";
	

	metadata["ActualPixelScalingRatio"] = "Number:double";
	

	metadata["ActualBackground"] = "Brush";
	

	metadata["ActualBorderBrush"] = "Brush";
	

	// Thickness is flattened into four scalar keys. For example, ActualBorderThicknessBottom lists
	// w:ActualBorderThickness.Bottom, a dotted path into the composite value, and
	// p:ActualBorderThicknessBottom, the flat name, before its Number:double type.
	metadata["ActualBorderThicknessBottom"] = "(w:ActualBorderThickness.Bottom,p:ActualBorderThicknessBottom)Number:double";

	

	metadata["ActualBorderThicknessLeft"] = "(w:ActualBorderThickness.Left,p:ActualBorderThicknessLeft)Number:double";

	

	metadata["ActualBorderThicknessRight"] = "(w:ActualBorderThickness.Right,p:ActualBorderThicknessRight)Number:double";

	

	metadata["ActualBorderThicknessTop"] = "(w:ActualBorderThickness.Top,p:ActualBorderThicknessTop)Number:double";

	

	metadata["IsEmbeddedInDataTooltip"] = "Boolean";
	

	// The four series and column filter lists all share the Array:string token.
	metadata["IncludedSeries"] = "Array:string";
	

	metadata["ExcludedSeries"] = "Array:string";
	

	metadata["IncludedColumns"] = "Array:string";
	

	metadata["ExcludedColumns"] = "Array:string";
	

	metadata["ShouldUpdateWhenSeriesDataChanges"] = "Boolean";
	

	// An ExportedType entry names its enum after the second colon. Its @names companion lists the
	// allowed members separated by semicolons, so DataAbbreviationMode here has ten names, from
	// Auto to None.
	metadata["ValueFormatAbbreviation"] = "ExportedType:string:DataAbbreviationMode";
	

metadata["ValueFormatAbbreviation@names"] = "Auto;Independent;Shared;Kilo;Million;Billion;Trillion;Quadrillion;Unset;None";
	

	// Fraction counts are Number:int, unlike the margin and font-size entries, which are
	// Number:double.
	metadata["ValueFormatMaxFractions"] = "Number:int";
	

	metadata["ValueFormatMinFractions"] = "Number:int";
	

	metadata["ValueFormatMode"] = "ExportedType:string:DataLegendValueMode";
	

metadata["ValueFormatMode@names"] = "Auto;Decimal;Currency";
	

	metadata["ValueFormatCulture"] = "String";
	

	metadata["ValueFormatCurrencyCode"] = "String";
	

	metadata["ValueFormatUseGrouping"] = "Boolean";
	

	metadata["ValueFormatString"] = "String";
	

	// After the Collection token come the item type, the collection type and the item type again.
	// All three prefix targets route the value through ObjectArrayTransform.
	metadata["ValueFormatSpecifiers"] = "(w:ValueFormatSpecifiers/ObjectArrayTransform,xam:ValueFormatSpecifiers/ObjectArrayTransform,wf:ValueFormatSpecifiers/ObjectArrayTransform)Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";

	
// A semicolon-separated list of five platform names attached to ValueFormatSpecifiers;
// HeaderFormatSpecifiers carries the same list.
metadata["ValueFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";


	// Margins use the same four-key split as the border thickness, here taken from the composite
	// ValueRowMargin.
	metadata["ValueRowMarginBottom"] = "(w:ValueRowMargin.Bottom,p:ValueRowMarginBottom)Number:double";

	

	metadata["ValueRowMarginLeft"] = "(w:ValueRowMargin.Left,p:ValueRowMarginLeft)Number:double";

	

	metadata["ValueRowMarginRight"] = "(w:ValueRowMargin.Right,p:ValueRowMarginRight)Number:double";

	

	metadata["ValueRowMarginTop"] = "(w:ValueRowMargin.Top,p:ValueRowMarginTop)Number:double";

	

	metadata["ValueRowVisible"] = "Boolean";
	

	metadata["ValueTextWhenMissingData"] = "String";
	

	metadata["ValueTextUseSeriesColors"] = "Boolean";
	

	metadata["ValueTextMarginBottom"] = "(w:ValueTextMargin.Bottom,p:ValueTextMarginBottom)Number:double";

	

	metadata["ValueTextMarginLeft"] = "(w:ValueTextMargin.Left,p:ValueTextMarginLeft)Number:double";

	

	metadata["ValueTextMarginRight"] = "(w:ValueTextMargin.Right,p:ValueTextMarginRight)Number:double";

	

	metadata["ValueTextMarginTop"] = "(w:ValueTextMargin.Top,p:ValueTextMarginTop)Number:double";

	

	metadata["ValueTextColor"] = "Brush";
	

	// Font entries list up to five prefix targets. Family, style and weight go through their named
	// transforms, while targets such as xam:ValueTextFontFamily list no transform, and the web
	// target uses the camel-case valueTextStyle.
	metadata["ValueTextFontFamily"] = "(w:ValueTextFontFamily/FontFamilyTransform,s:ValueTextStyle/FontFamilyTransform,xam:ValueTextFontFamily,wf:ValueTextFontFamily,web:valueTextStyle/FontFamilyTransform)String";

	

	// Within each font group, FontSize is the one entry typed Number:double; family, style and
	// weight are String.
	metadata["ValueTextFontSize"] = "(w:ValueTextFontSize,s:ValueTextStyle/FontSizeTransform,xam:ValueTextFontSize,wf:ValueTextFontSize,web:valueTextStyle/FontSizeTransform)Number:double";

	

	// FontStyle and FontWeight list a p: target that FontFamily and FontSize lack, and FontStyle's
	// wf: target uses ValueTextTextStyle rather than ValueTextFontStyle.
	metadata["ValueTextFontStyle"] = "(w:ValueTextFontStyle/FontStyleTransform,p:ValueTextFontStyle/FontStyleTransform,wf:ValueTextTextStyle/FontStyleTransform,s:ValueTextStyle/FontStyleTransform,web:valueTextStyle/FontStyleTransform)String";

	

	metadata["ValueTextFontWeight"] = "(w:ValueTextFontWeight/FontWeightTransform,p:ValueTextFontWeight/FontWeightTransform,s:ValueTextStyle/FontWeightTransform,web:valueTextStyle/FontWeightTransform)String";

	

	metadata["HeaderFormatString"] = "String";
	

	metadata["HeaderFormatSpecifiers"] = "(w:HeaderFormatSpecifiers/ObjectArrayTransform,xam:HeaderFormatSpecifiers/ObjectArrayTransform,wf:HeaderFormatSpecifiers/ObjectArrayTransform)Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";

	
metadata["HeaderFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";


	metadata["HeaderFormatCulture"] = "String";
	

	// HeaderFormatDate and HeaderFormatTime name different enum types but carry the same six
	// member names.
	metadata["HeaderFormatDate"] = "ExportedType:string:DataLegendHeaderDateMode";
	

metadata["HeaderFormatDate@names"] = "Auto;ShortStyle;LongStyle;MediumStyle;FullStyle;None";
	

	metadata["HeaderFormatTime"] = "ExportedType:string:DataLegendHeaderTimeMode";
	

metadata["HeaderFormatTime@names"] = "Auto;ShortStyle;LongStyle;MediumStyle;FullStyle;None";
	

	metadata["HeaderText"] = "String";
	

	metadata["HeaderTextColor"] = "Brush";
	

	metadata["HeaderTextMarginBottom"] = "(w:HeaderTextMargin.Bottom,p:HeaderTextMarginBottom)Number:double";

	

	metadata["HeaderTextMarginLeft"] = "(w:HeaderTextMargin.Left,p:HeaderTextMarginLeft)Number:double";

	

	metadata["HeaderTextMarginRight"] = "(w:HeaderTextMargin.Right,p:HeaderTextMarginRight)Number:double";

	

	metadata["HeaderTextMarginTop"] = "(w:HeaderTextMargin.Top,p:HeaderTextMarginTop)Number:double";

	

	metadata["HeaderRowMarginBottom"] = "(w:HeaderRowMargin.Bottom,p:HeaderRowMarginBottom)Number:double";

	

	metadata["HeaderRowMarginLeft"] = "(w:HeaderRowMargin.Left,p:HeaderRowMarginLeft)Number:double";

	

	metadata["HeaderRowMarginRight"] = "(w:HeaderRowMargin.Right,p:HeaderRowMarginRight)Number:double";

	

	metadata["HeaderRowMarginTop"] = "(w:HeaderRowMargin.Top,p:HeaderRowMarginTop)Number:double";

	

	metadata["HeaderRowVisible"] = "Boolean";
	

	metadata["HeaderTextFontFamily"] = "(w:HeaderTextFontFamily/FontFamilyTransform,s:HeaderTextStyle/FontFamilyTransform,xam:HeaderTextFontFamily,wf:HeaderTextFontFamily,web:headerTextStyle/FontFamilyTransform)String";

	

	metadata["HeaderTextFontSize"] = "(w:HeaderTextFontSize,s:HeaderTextStyle/FontSizeTransform,xam:HeaderTextFontSize,wf:HeaderTextFontSize,web:headerTextStyle/FontSizeTransform)Number:double";

	

	metadata["HeaderTextFontStyle"] = "(w:HeaderTextFontStyle/FontStyleTransform,p:HeaderTextFontStyle/FontStyleTransform,wf:HeaderTextTextStyle/FontStyleTransform,s:HeaderTextStyle/FontStyleTransform,web:headerTextStyle/FontStyleTransform)String";

	

	metadata["HeaderTextFontWeight"] = "(w:HeaderTextFontWeight/FontWeightTransform,p:HeaderTextFontWeight/FontWeightTransform,s:HeaderTextStyle/FontWeightTransform,web:headerTextStyle/FontWeightTransform)String";

	

	// The group row keys repeat the header pattern: a visibility flag, colour, four text-margin
	// keys, four row-margin keys and four font entries.
	metadata["GroupRowVisible"] = "Boolean";
	

	metadata["GroupTextColor"] = "Brush";
	

	metadata["GroupTextMarginBottom"] = "(w:GroupTextMargin.Bottom,p:GroupTextMarginBottom)Number:double";

	

	metadata["GroupTextMarginLeft"] = "(w:GroupTextMargin.Left,p:GroupTextMarginLeft)Number:double";

	

	metadata["GroupTextMarginRight"] = "(w:GroupTextMargin.Right,p:GroupTextMarginRight)Number:double";

	

	metadata["GroupTextMarginTop"] = "(w:GroupTextMargin.Top,p:GroupTextMarginTop)Number:double";

	

	metadata["GroupRowMarginBottom"] = "(w:GroupRowMargin.Bottom,p:GroupRowMarginBottom)Number:double";

	

	metadata["GroupRowMarginLeft"] = "(w:GroupRowMargin.Left,p:GroupRowMarginLeft)Number:double";

	

	metadata["GroupRowMarginRight"] = "(w:GroupRowMargin.Right,p:GroupRowMarginRight)Number:double";

	

	metadata["GroupRowMarginTop"] = "(w:GroupRowMargin.Top,p:GroupRowMarginTop)Number:double";

	

	metadata["GroupTextFontFamily"] = "(w:GroupTextFontFamily/FontFamilyTransform,s:GroupTextStyle/FontFamilyTransform,xam:GroupTextFontFamily,wf:GroupTextFontFamily,web:groupTextStyle/FontFamilyTransform)String";

	

	metadata["GroupTextFontSize"] = "(w:GroupTextFontSize,s:GroupTextStyle/FontSizeTransform,xam:GroupTextFontSize,wf:GroupTextFontSize,web:groupTextStyle/FontSizeTransform)Number:double";

	

	metadata["GroupTextFontStyle"] = "(w:GroupTextFontStyle/FontStyleTransform,p:GroupTextFontStyle/FontStyleTransform,wf:GroupTextTextStyle/FontStyleTransform,s:GroupTextStyle/FontStyleTransform,web:groupTextStyle/FontStyleTransform)String";

	

	metadata["GroupTextFontWeight"] = "(w:GroupTextFontWeight/FontWeightTransform,p:GroupTextFontWeight/FontWeightTransform,s:GroupTextStyle/FontWeightTransform,web:groupTextStyle/FontWeightTransform)String";

	

	// Of the four summary text groups below, only the title has margin keys. Value, label and
	// units text each carry a colour and four font entries, and label and units also carry a text
	// entry.
	metadata["SummaryTitleTextColor"] = "Brush";
	

	metadata["SummaryTitleTextFontFamily"] = "(w:SummaryTitleTextFontFamily/FontFamilyTransform,s:SummaryTitleTextStyle/FontFamilyTransform,xam:SummaryTitleTextFontFamily,wf:SummaryTitleTextFontFamily,web:summaryTitleTextStyle/FontFamilyTransform)String";

	

	metadata["SummaryTitleTextFontSize"] = "(w:SummaryTitleTextFontSize,s:SummaryTitleTextStyle/FontSizeTransform,xam:SummaryTitleTextFontSize,wf:SummaryTitleTextFontSize,web:summaryTitleTextStyle/FontSizeTransform)Number:double";

	

	metadata["SummaryTitleTextFontStyle"] = "(w:SummaryTitleTextFontStyle/FontStyleTransform,p:SummaryTitleTextFontStyle/FontStyleTransform,wf:SummaryTitleTextTextStyle/FontStyleTransform,s:SummaryTitleTextStyle/FontStyleTransform,web:summaryTitleTextStyle/FontStyleTransform)String";

	

	metadata["SummaryTitleTextFontWeight"] = "(w:SummaryTitleTextFontWeight/FontWeightTransform,p:SummaryTitleTextFontWeight/FontWeightTransform,s:SummaryTitleTextStyle/FontWeightTransform,web:summaryTitleTextStyle/FontWeightTransform)String";

	

	metadata["SummaryType"] = "ExportedType:string:DataLegendSummaryType";
	

metadata["SummaryType@names"] = "Auto;Total;Average;Min;Max;None";
	

	metadata["SummaryTitleText"] = "String";
	

	metadata["SummaryTitleTextMarginBottom"] = "(w:SummaryTitleTextMargin.Bottom,p:SummaryTitleTextMarginBottom)Number:double";

	

	metadata["SummaryTitleTextMarginLeft"] = "(w:SummaryTitleTextMargin.Left,p:SummaryTitleTextMarginLeft)Number:double";

	

	metadata["SummaryTitleTextMarginRight"] = "(w:SummaryTitleTextMargin.Right,p:SummaryTitleTextMarginRight)Number:double";

	

	metadata["SummaryTitleTextMarginTop"] = "(w:SummaryTitleTextMargin.Top,p:SummaryTitleTextMarginTop)Number:double";

	

	metadata["SummaryRowMarginBottom"] = "(w:SummaryRowMargin.Bottom,p:SummaryRowMarginBottom)Number:double";

	

	metadata["SummaryRowMarginLeft"] = "(w:SummaryRowMargin.Left,p:SummaryRowMarginLeft)Number:double";

	

	metadata["SummaryRowMarginRight"] = "(w:SummaryRowMargin.Right,p:SummaryRowMarginRight)Number:double";

	

	metadata["SummaryRowMarginTop"] = "(w:SummaryRowMargin.Top,p:SummaryRowMarginTop)Number:double";

	

	metadata["SummaryValueTextColor"] = "Brush";
	

	metadata["SummaryValueTextFontFamily"] = "(w:SummaryValueTextFontFamily/FontFamilyTransform,s:SummaryValueTextStyle/FontFamilyTransform,xam:SummaryValueTextFontFamily,wf:SummaryValueTextFontFamily,web:summaryValueTextStyle/FontFamilyTransform)String";

	

	metadata["SummaryValueTextFontSize"] = "(w:SummaryValueTextFontSize,s:SummaryValueTextStyle/FontSizeTransform,xam:SummaryValueTextFontSize,wf:SummaryValueTextFontSize,web:summaryValueTextStyle/FontSizeTransform)Number:double";

	

	metadata["SummaryValueTextFontStyle"] = "(w:SummaryValueTextFontStyle/FontStyleTransform,p:SummaryValueTextFontStyle/FontStyleTransform,wf:SummaryValueTextTextStyle/FontStyleTransform,s:SummaryValueTextStyle/FontStyleTransform,web:summaryValueTextStyle/FontStyleTransform)String";

	

	metadata["SummaryValueTextFontWeight"] = "(w:SummaryValueTextFontWeight/FontWeightTransform,p:SummaryValueTextFontWeight/FontWeightTransform,s:SummaryValueTextStyle/FontWeightTransform,web:summaryValueTextStyle/FontWeightTransform)String";

	

	metadata["SummaryLabelText"] = "String";
	

	metadata["SummaryLabelTextColor"] = "Brush";
	

	metadata["SummaryLabelTextFontFamily"] = "(w:SummaryLabelTextFontFamily/FontFamilyTransform,s:SummaryLabelTextStyle/FontFamilyTransform,xam:SummaryLabelTextFontFamily,wf:SummaryLabelTextFontFamily,web:summaryLabelTextStyle/FontFamilyTransform)String";

	

	metadata["SummaryLabelTextFontSize"] = "(w:SummaryLabelTextFontSize,s:SummaryLabelTextStyle/FontSizeTransform,xam:SummaryLabelTextFontSize,wf:SummaryLabelTextFontSize,web:summaryLabelTextStyle/FontSizeTransform)Number:double";

	

	metadata["SummaryLabelTextFontStyle"] = "(w:SummaryLabelTextFontStyle/FontStyleTransform,p:SummaryLabelTextFontStyle/FontStyleTransform,wf:SummaryLabelTextTextStyle/FontStyleTransform,s:SummaryLabelTextStyle/FontStyleTransform,web:summaryLabelTextStyle/FontStyleTransform)String";

	

	metadata["SummaryLabelTextFontWeight"] = "(w:SummaryLabelTextFontWeight/FontWeightTransform,p:SummaryLabelTextFontWeight/FontWeightTransform,s:SummaryLabelTextStyle/FontWeightTransform,web:summaryLabelTextStyle/FontWeightTransform)String";

	

	metadata["SummaryUnitsText"] = "String";
	

	metadata["SummaryUnitsTextColor"] = "Brush";
	

	metadata["SummaryUnitsTextFontFamily"] = "(w:SummaryUnitsTextFontFamily/FontFamilyTransform,s:SummaryUnitsTextStyle/FontFamilyTransform,xam:SummaryUnitsTextFontFamily,wf:SummaryUnitsTextFontFamily,web:summaryUnitsTextStyle/FontFamilyTransform)String";

	

	metadata["SummaryUnitsTextFontSize"] = "(w:SummaryUnitsTextFontSize,s:SummaryUnitsTextStyle/FontSizeTransform,xam:SummaryUnitsTextFontSize,wf:SummaryUnitsTextFontSize,web:summaryUnitsTextStyle/FontSizeTransform)Number:double";

	

	metadata["SummaryUnitsTextFontStyle"] = "(w:SummaryUnitsTextFontStyle/FontStyleTransform,p:SummaryUnitsTextFontStyle/FontStyleTransform,wf:SummaryUnitsTextTextStyle/FontStyleTransform,s:SummaryUnitsTextStyle/FontStyleTransform,web:summaryUnitsTextStyle/FontStyleTransform)String";

	

	metadata["SummaryUnitsTextFontWeight"] = "(w:SummaryUnitsTextFontWeight/FontWeightTransform,p:SummaryUnitsTextFontWeight/FontWeightTransform,s:SummaryUnitsTextStyle/FontWeightTransform,web:summaryUnitsTextStyle/FontWeightTransform)String";

	

	metadata["BadgeMarginBottom"] = "(w:BadgeMargin.Bottom,p:BadgeMarginBottom)Number:double";

	

	metadata["BadgeMarginLeft"] = "(w:BadgeMargin.Left,p:BadgeMarginLeft)Number:double";

	

	metadata["BadgeMarginRight"] = "(w:BadgeMargin.Right,p:BadgeMarginRight)Number:double";

	

	metadata["BadgeMarginTop"] = "(w:BadgeMargin.Top,p:BadgeMarginTop)Number:double";

	

	metadata["BadgeShape"] = "ExportedType:string:LegendItemBadgeShape";
	

// BadgeShape has eight names and starts with Automatic rather than Auto, unlike the other enums
// here.
metadata["BadgeShape@names"] = "Automatic;Circle;Line;Square;Marker;Bar;Column;Hidden";
	

	// Both cursor coordinates are bare Number:double entries with no prefix list.
	metadata["TargetCursorPositionX"] = "Number:double";
	

	metadata["TargetCursorPositionY"] = "Number:double";
	

	// The DataRef token has an empty middle part before object, and both prefixes map to Target
	// rather than TargetRef.
	metadata["TargetRef"] = "(w:Target,p:Target)DataRef::object";

	

	metadata["UnitsDisplayMode"] = "ExportedType:string:DataLegendUnitsMode";
	

metadata["UnitsDisplayMode@names"] = "Auto;Visible;Hidden";
	

	metadata["UnitsText"] = "String";
	

	metadata["UnitsTextColor"] = "Brush";
	

	metadata["UnitsTextMarginBottom"] = "(w:UnitsTextMargin.Bottom,p:UnitsTextMarginBottom)Number:double";

	

	metadata["UnitsTextMarginLeft"] = "(w:UnitsTextMargin.Left,p:UnitsTextMarginLeft)Number:double";

	

	metadata["UnitsTextMarginRight"] = "(w:UnitsTextMargin.Right,p:UnitsTextMarginRight)Number:double";

	

	metadata["UnitsTextMarginTop"] = "(w:UnitsTextMargin.Top,p:UnitsTextMarginTop)Number:double";

	

	metadata["UnitsTextFontFamily"] = "(w:UnitsTextFontFamily/FontFamilyTransform,s:UnitsTextStyle/FontFamilyTransform,xam:UnitsTextFontFamily,wf:UnitsTextFontFamily,web:unitsTextStyle/FontFamilyTransform)String";

	

	metadata["UnitsTextFontSize"] = "(w:UnitsTextFontSize,s:UnitsTextStyle/FontSizeTransform,xam:UnitsTextFontSize,wf:UnitsTextFontSize,web:unitsTextStyle/FontSizeTransform)Number:double";

	

	metadata["UnitsTextFontStyle"] = "(w:UnitsTextFontStyle/FontStyleTransform,p:UnitsTextFontStyle/FontStyleTransform,wf:UnitsTextTextStyle/FontStyleTransform,s:UnitsTextStyle/FontStyleTransform,web:unitsTextStyle/FontStyleTransform)String";

	

	metadata["UnitsTextFontWeight"] = "(w:UnitsTextFontWeight/FontWeightTransform,p:UnitsTextFontWeight/FontWeightTransform,s:UnitsTextStyle/FontWeightTransform,web:unitsTextStyle/FontWeightTransform)String";

	

	metadata["TitleTextMarginBottom"] = "(w:TitleTextMargin.Bottom,p:TitleTextMarginBottom)Number:double";

	

	metadata["TitleTextMarginLeft"] = "(w:TitleTextMargin.Left,p:TitleTextMarginLeft)Number:double";

	

	metadata["TitleTextMarginRight"] = "(w:TitleTextMargin.Right,p:TitleTextMarginRight)Number:double";

	

	metadata["TitleTextMarginTop"] = "(w:TitleTextMargin.Top,p:TitleTextMarginTop)Number:double";

	

	metadata["TitleTextColor"] = "Brush";
	

	metadata["TitleTextFontFamily"] = "(w:TitleTextFontFamily/FontFamilyTransform,s:TitleTextStyle/FontFamilyTransform,xam:TitleTextFontFamily,wf:TitleTextFontFamily,web:titleTextStyle/FontFamilyTransform)String";

	

	metadata["TitleTextFontSize"] = "(w:TitleTextFontSize,s:TitleTextStyle/FontSizeTransform,xam:TitleTextFontSize,wf:TitleTextFontSize,web:titleTextStyle/FontSizeTransform)Number:double";

	

	metadata["TitleTextFontStyle"] = "(w:TitleTextFontStyle/FontStyleTransform,p:TitleTextFontStyle/FontStyleTransform,wf:TitleTextTextStyle/FontStyleTransform,s:TitleTextStyle/FontStyleTransform,web:titleTextStyle/FontStyleTransform)String";

	

	metadata["TitleTextFontWeight"] = "(w:TitleTextFontWeight/FontWeightTransform,p:TitleTextFontWeight/FontWeightTransform,s:TitleTextStyle/FontWeightTransform,web:titleTextStyle/FontWeightTransform)String";

	

	metadata["LabelDisplayMode"] = "ExportedType:string:DataLegendLabelMode";
	

metadata["LabelDisplayMode@names"] = "Auto;Visible;Hidden";
	

	metadata["LabelTextColor"] = "Brush";
	

	metadata["LabelTextMarginBottom"] = "(w:LabelTextMargin.Bottom,p:LabelTextMarginBottom)Number:double";

	

	metadata["LabelTextMarginLeft"] = "(w:LabelTextMargin.Left,p:LabelTextMarginLeft)Number:double";

	

	metadata["LabelTextMarginRight"] = "(w:LabelTextMargin.Right,p:LabelTextMarginRight)Number:double";

	

	metadata["LabelTextMarginTop"] = "(w:LabelTextMargin.Top,p:LabelTextMarginTop)Number:double";

	

	metadata["LabelTextFontFamily"] = "(w:LabelTextFontFamily/FontFamilyTransform,s:LabelTextStyle/FontFamilyTransform,xam:LabelTextFontFamily,wf:LabelTextFontFamily,web:labelTextStyle/FontFamilyTransform)String";

	

	metadata["LabelTextFontSize"] = "(w:LabelTextFontSize,s:LabelTextStyle/FontSizeTransform,xam:LabelTextFontSize,wf:LabelTextFontSize,web:labelTextStyle/FontSizeTransform)Number:double";

	

	metadata["LabelTextFontStyle"] = "(w:LabelTextFontStyle/FontStyleTransform,p:LabelTextFontStyle/FontStyleTransform,wf:LabelTextTextStyle/FontStyleTransform,s:LabelTextStyle/FontStyleTransform,web:labelTextStyle/FontStyleTransform)String";

	

	metadata["LabelTextFontWeight"] = "(w:LabelTextFontWeight/FontWeightTransform,p:LabelTextFontWeight/FontWeightTransform,s:LabelTextStyle/FontWeightTransform,web:labelTextStyle/FontWeightTransform)String";

	

	metadata["PixelScalingRatio"] = "Number:double";
	

	metadata["LayoutMode"] = "ExportedType:string:DataLegendLayoutMode";
	

metadata["LayoutMode@names"] = "Table;Vertical";
	

	metadata["ContentBackground"] = "Brush";
	

	metadata["ContentBorderBrush"] = "Brush";
	

	// ContentBorderThickness is a single Number:double, unlike ActualBorderThickness, which is
	// split into four side keys.
	metadata["ContentBorderThickness"] = "Number:double";
	

	// Event entries read EventRef:HandlerType:clientEventName, and each has an @args companion
	// naming its argument type; these three argument types are exactly the ones EnsureMetadata
	// registers.
	metadata["CalculateColumnSummaryRef"] = "EventRef:DataLegendSummaryHandler:calculateColumnSummary";
	
metadata["CalculateColumnSummaryRef@args"] = "DataLegendSummaryEventArgs";

	// Four row events share DataLegendStyleRowHandler and DataLegendStylingRowEventArgs, differing
	// only in key and client event name.
	metadata["StyleHeaderRowRef"] = "EventRef:DataLegendStyleRowHandler:styleHeaderRow";
	
metadata["StyleHeaderRowRef@args"] = "DataLegendStylingRowEventArgs";

	metadata["StyleGroupRowRef"] = "EventRef:DataLegendStyleRowHandler:styleGroupRow";
	
metadata["StyleGroupRowRef@args"] = "DataLegendStylingRowEventArgs";

	metadata["StyleSeriesRowRef"] = "EventRef:DataLegendStyleRowHandler:styleSeriesRow";
	
metadata["StyleSeriesRowRef@args"] = "DataLegendStylingRowEventArgs";

	metadata["StyleSummaryRowRef"] = "EventRef:DataLegendStyleRowHandler:styleSummaryRow";
	
metadata["StyleSummaryRowRef@args"] = "DataLegendStylingRowEventArgs";

	// The two column events likewise share one handler type and one argument type.
	metadata["StyleSeriesColumnRef"] = "EventRef:DataLegendStyleColumnHandler:styleSeriesColumn";
	
metadata["StyleSeriesColumnRef@args"] = "DataLegendStylingColumnEventArgs";

	metadata["StyleSummaryColumnRef"] = "EventRef:DataLegendStyleColumnHandler:styleSummaryColumn";
	
metadata["StyleSummaryColumnRef@args"] = "DataLegendStylingColumnEventArgs";
	
            // Called last, so its three entries are written after every member entry above.
            RegisterOtherMetadata(metadata);
        }
        /// <summary>
        /// EnsureMetadata must run first to create _metadata; otherwise context.Register would
        /// receive null on the very first call. Later calls reuse the already filled table.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The factory builds a new DataLegendDescription each time it is invoked, and it is
            // registered under the same "DataLegend" key as the table on the next line.
            context.RegisterDescriptionConstructor("DataLegend", ()=> { return new DataLegendDescription(); });
            context.Register("DataLegend", _metadata);
        }
    }

    /// <summary>
    /// Module entry with no state of its own; it forwards to
    /// DataLegendDescriptionMetadata.Register.
    /// </summary>
    [System.Runtime.CompilerServices.DontObfuscateAttribute]
    [System.Runtime.CompilerServices.SwiftExposedToObjCAttribute]
    public class DataLegendDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            DataLegendDescriptionMetadata.Register(context);
        }
    }
}
