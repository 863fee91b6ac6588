/*
 * Builds InputGroup's static styling tables. There are four Theme objects, one per base look, and
 * each holds a child Theme for the Border, Box, Line and Search values of InputGroupDisplayType.
 * Each child's dictionary maps property names such as BorderWidth or FocusUnderlineColor to
 * widths, corner radii, paddings, brushes and opacities. A ThemeResolver at the end ties each
 * BaseControlTheme value to one of these tables. Everything is static field initialization, so
 * every InputGroup instance shares the same objects. Because the fields read each other, their
 * order in the file matters: SlingshotPrimaryColor comes before the Slingshot themes, and Resolver
 * comes last.
 */
using System.Collections.Generic;
using System.Windows;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Z;
using System.Windows.Media;
using Infragistics;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Theming Support
        /// <summary>
        /// Starts at MaterialLight, the same value the Resolver receives as its second argument.
        /// The field is static and writable, so a change to it is seen by every InputGroup instance
        /// rather than by one.
        /// </summary>
        internal static Theming.Implementation.BaseControlTheme _initialTheme = Theming.Implementation.BaseControlTheme.MaterialLight;

        /// <summary>
        /// The outer Theme has an empty dictionary, so every value lives in a child Theme keyed by
        /// a display type. All sixteen child maps in this file carry the same twenty string keys,
        /// and the compiler will not flag a misspelled or missing key, so an edit to one map should
        /// be mirrored in the others. Border and Search have a 1-unit outline that becomes 2 on
        /// focus, all corners rounded to 4, and every underline opacity at 0. Box and Line set
        /// outline widths to 0 and underline opacities to 1.0, except UnderlineRippleOpacity, which
        /// is 0 in every map.
        /// </summary>
        internal static Theme MaterialLightTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4, 4, 4, 4),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineOpacity"] =  0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(4, 4, 0, 0),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineOpacity"] =  1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(20, 0, 0, 0)
            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(0),
                ["ContentPadding"] = new Thickness(0),
                ["BorderColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineOpacity"] =  1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4, 4, 4, 4),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(138, 0, 0, 0),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 0, 153, 155),
                ["UnderlineOpacity"] =  0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })}
        });

        /// <summary>
        /// Same layout and numbers as MaterialLightTheme; only the colors differ. Box rounds only
        /// its top edge, because CornerRadius(4, 4, 0, 0) sets topLeft and topRight to 4 and both
        /// bottom corners to 0. Line uses CornerRadius(0) and Thickness(0), so its content sits
        /// flush. Thickness(16, 0, 16, 0) reads left, top, right, bottom, giving 16 units of
        /// horizontal padding and none vertically. Borders and resting underlines use (255, 186,
        /// 191, 199), and the four focus-related brushes share (255, 33, 150, 243). Box's
        /// background has alpha 20 of 255, about 8%, while the other types use alpha 0, which is
        /// fully transparent.
        /// </summary>
        internal static Theme DenaliLightTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineOpacity"] =0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(4, 4, 0, 0),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineOpacity"] =1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(20, 0, 0, 0)
            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(0),
                ["ContentPadding"] = new Thickness(0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineOpacity"] =1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["FocusLabelColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = BrushUtil.FromArgb(255, 33, 150, 243),
                ["UnderlineOpacity"] =0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })}
        });

        /// <summary>
        /// A single Brush instance used by both Slingshot themes for FocusBorderColor,
        /// FocusLabelColor, UnderlineRippleColor and FocusUnderlineColor in every display type, so
        /// all those entries reference this one object. Static field initializers run in textual
        /// order. This field must therefore stay above SlingshotLightTheme and SlingshotDarkTheme;
        /// if it were moved below them, they would read it while it is still null.
        /// </summary>
        internal static Brush SlingshotPrimaryColor = BrushUtil.FromArgb(255, 105, 136, 255);

        /// <summary>
        /// Unlike the Material and Denali tables, Border and Search differ here. Border uses 8
        /// units of horizontal padding instead of 16. Its border and resting underline are (25, 0,
        /// 0, 0), black at about 10% opacity, and its HoverUnderlineColor is fully opaque black,
        /// while Box, Line and Search use (255, 186, 191, 199) for all three. Box's background
        /// alpha is 25 rather than 20. The split by display type otherwise matches the earlier
        /// tables: Border and Search keep outlines with zero underline opacity, and Box and Line do
        /// the reverse.
        /// </summary>
        internal static Theme SlingshotLightTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4),
                ["ContentPadding"] = new Thickness(8, 0, 8, 0),
                ["BorderColor"] = BrushUtil.FromArgb(25, 0, 0, 0),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(25, 0, 0, 0),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 0, 0, 0),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(4, 4, 0, 0),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(25, 0, 0, 0)
            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(0),
                ["ContentPadding"] = new Thickness(0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(255, 186, 191, 199),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })}
        });

        /// <summary>
        /// Uses light strokes on a dark base. The border, resting underline and hover underline
        /// colors are white at alpha 51 of 255, exactly 20% opacity, in all four display types, and
        /// the focus brushes again share SlingshotPrimaryColor. As in the light variant, Border
        /// pads 8 units on each side, Box and Search pad 16, and Line pads nothing. Box is the only
        /// type with a visible fill, (128, 55, 63, 86), about half opacity; Border, Line and Search
        /// keep a fully transparent background.
        /// </summary>
        internal static Theme SlingshotDarkTheme = new Theme(new Dictionary<string, object>(), new Dictionary<object, Theme>
        {
            { InputGroupDisplayType.Border, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4),
                ["ContentPadding"] = new Thickness(8, 0, 8, 0),
                ["BorderColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Box, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(4, 4, 0, 0),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(128, 55, 63, 86)
            })},
            { InputGroupDisplayType.Line, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(0),
                ["CornerRadius"] = new CornerRadius(0),
                ["ContentPadding"] = new Thickness(0),
                ["BorderColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =1.0,
                ["HoverUnderlineOpacity"] =  1.0,
                ["FocusUnderlineOpacity"] =  1.0,
                ["FocusUnderlineRippleOpacity"] =  1.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })},
            { InputGroupDisplayType.Search, new Theme(new Dictionary<string, object>
            {
                ["BorderWidth"] = DeviceUtils.ToPixelUnits(1),
                ["FocusBorderWidth"] = DeviceUtils.ToPixelUnits(2),
                ["CornerRadius"] = new CornerRadius(4),
                ["ContentPadding"] = new Thickness(16, 0, 16, 0),
                ["BorderColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusBorderColor"] = SlingshotPrimaryColor,
                ["FocusLabelColor"] = SlingshotPrimaryColor,
                ["UnderlineWidth"] = DeviceUtils.ToPixelUnits(1),
                ["UnderlineRippleWidth"] = DeviceUtils.ToPixelUnits(2),
                ["HoverUnderlineWidth"] = DeviceUtils.ToPixelUnits(2),
                ["UnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["UnderlineRippleColor"] = SlingshotPrimaryColor,
                ["HoverUnderlineColor"] = BrushUtil.FromArgb(51, 255, 255, 255),
                ["FocusUnderlineColor"] = SlingshotPrimaryColor,
                ["UnderlineOpacity"] =0.0,
                ["HoverUnderlineOpacity"] =  0.0,
                ["FocusUnderlineOpacity"] =  0.0,
                ["FocusUnderlineRippleOpacity"] =  0.0,
                ["UnderlineRippleOpacity"] =  0.0,
                ["BackgroundColor"] = BrushUtil.FromArgb(0, 0, 0, 0)
            })}
        });

        /// <summary>
        /// Because static initializers run top to bottom, this field must stay after all four theme
        /// fields; otherwise the dictionary would store null values. The enum names and table names
        /// do not line up: Infragistics and InfragisticsDark select the Slingshot tables, and
        /// Denali selects DenaliLightTheme. Adding a base theme needs both a table built like the
        /// ones above, covering all four display types with the same twenty keys, and an entry
        /// here. The second argument, MaterialLight, matches the starting value of _initialTheme.
        /// </summary>
        internal static ThemeResolver Resolver = new ThemeResolver(new Dictionary<Theming.Implementation.BaseControlTheme, Theme>
        {
            { Theming.Implementation.BaseControlTheme.MaterialLight, MaterialLightTheme },
            { Theming.Implementation.BaseControlTheme.Denali, DenaliLightTheme },
            { Theming.Implementation.BaseControlTheme.Infragistics, SlingshotLightTheme },
            { Theming.Implementation.BaseControlTheme.InfragisticsDark, SlingshotDarkTheme }
        }, Theming.Implementation.BaseControlTheme.MaterialLight);

        #endregion
    }
}
