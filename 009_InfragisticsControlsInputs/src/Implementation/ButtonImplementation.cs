/*
 * Builds the static theme tables for the partial Button class: four Theme objects, each pairing
 * global shadow settings with a nested Theme per ButtonDisplayStyle (Raised, Flat, Outlined, Icon,
 * Fab) that holds colors, elevations, per-density corner radii and border width under string keys.
 * A ThemeResolver then maps six BaseControlTheme values onto those four tables, so several base
 * themes share one table. Static field initializers run in declaration order, so each table is
 * built before the Resolver captures it. Nothing shown here reads the values; they are plain data
 * handed to the Theme and ThemeResolver constructors.
 */
using Infragistics.Windows.Helpers;
using System.Collections.Generic;
using System.Windows;
using Infragistics.Controls.Inputs.Primitives;
using System.Windows.Controls;
using Infragistics.Controls.Primitives;
using System.Windows.Threading;
using System.Windows.Media.Animation;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Inputs;
using System.Windows.Input;
using System.ComponentModel;
using System.Windows.Automation.Peers;
using Infragistics.Controls.Inputs.Automation;
using Infragistics.Controls.Inputs.Automation.Peers;
using Infragistics.Windows;
using Infragistics.Themes;

using Infragistics.Controls.Theming.Implementation;
#region XamButton

namespace Infragistics.Controls.Inputs.Implementation
{
#region Infragistics Source Cleanup (Region)

#region Infragistics Source Cleanup (Imports)

using Infragistics.Collections; 
using Infragistics.Controls.Inputs; 
using Infragistics.Controls.Inputs.Automation.Peers; 
using Infragistics.Controls.Inputs.Primitives; 
using System.ComponentModel; 
using System.Windows; 
using System.Windows.Controls; 
using System.Windows.Input; 
using System.Runtime.CompilerServices;
using System.Windows.Interop; 
using Infragistics.Controls.Primitives; 
using Infragistics.Controls.Resources; 
using Infragistics.Controls.Primitives;

#endregion Infragistics Source Cleanup (Imports)

#endregion //Infragistics Source Cleanup (Region)

	internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Infragistics Source Cleanup (Region)

		#region Themes

		/// <summary>
		/// Holds MaterialLight, the same value the Resolver below gets as its second constructor
		/// argument; changing one without the other leaves them naming different entries of the
		/// table. The field is static and not readonly, so an assignment is seen by every Button of
		/// this type, not by one instance. It is declared before the theme tables, but no
		/// initializer shown here reads it, so its position does not affect the order in which the
		/// tables are built.
		/// </summary>
		internal static Theming.Implementation.BaseControlTheme _initialTheme = Theming.Implementation.BaseControlTheme.MaterialLight;

		/// <summary>
		/// The global dictionary gives the three shadow colors RGB 0,0,0 with alphas 66, 30 and 20,
		/// and is the only table using ElevationMode.UmbraPenumbraAmbient; the other three use
		/// Shadow. Only Raised and Fab have nonzero elevations here. Raised steps through disabled
		/// 0, resting 2, hover 4 and focus 8; Fab steps through 0, 6, 12 and 12. Corner radius is 4
		/// for Raised, Flat and Outlined and 28 for Icon and Fab, the same at all four densities.
		/// Every collection initializer calls Add, so a repeated key in any literal throws while
		/// the type initializes.
		/// </summary>
		internal static Theme MaterialLightTheme = new Theme(new Dictionary<string, object>
		{
			// Global
			{ "UmbraShadowColor", BrushUtil.FromArgb(66, 0, 0, 0) },
			{ "PenumbraShadowColor", BrushUtil.FromArgb(30, 0, 0, 0) },
			{ "AmbientShadowColor", BrushUtil.FromArgb(20, 0, 0, 0) },
			{ "ElevationMode", Theming.Implementation.ElevationMode.UmbraPenumbraAmbient }
		}, new Dictionary<object, Theme>
			{
				{ ButtonDisplayStyle.Raised,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 2 },
						{ "HoverElevation", 4 },
						{ "FocusElevation", 8 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
					})
				},
				{ ButtonDisplayStyle.Flat,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 0 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(13, 228, 28, 119) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(30, 228, 28, 119) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(63, 228, 28, 119) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(38, 183, 22, 95) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
					})
				},
				{ ButtonDisplayStyle.Outlined,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(30, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 0 },
						{ "BorderColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(4) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", 1.0 },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(13, 228, 28, 119) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(30, 228, 28, 119) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(63, 228, 28, 119) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(38, 183, 22, 95) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 228, 28, 119) },
					})
				},
				{ ButtonDisplayStyle.Icon,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 0 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(30, 0, 0, 0) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
					})
				},
				{ ButtonDisplayStyle.Fab,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 6 },
						{ "HoverElevation", 12 },
						{ "FocusElevation", 12 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 228, 28, 119) },
						{ "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 220, 83, 145) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
					})
				},
			});

		/// <summary>
		/// Only IndigoLight maps to this table in the Resolver. Its global shadows use alphas 100,
		/// 70 and 40 on one RGB triple, and both Slingshot tables repeat these exactly. Every style
		/// has resting and hover elevation 0 and focus elevation 2, so focus is the only state that
		/// raises the value. Corner radius is 3 for the three rectangular styles and 28 for Icon
		/// and Fab. Icon stores null under RippleColor rather than a brush, so a lookup of that key
		/// for this style yields null. Outlined is the only style with a BorderWidth of 1.0; every
		/// other style stores double.NaN.
		/// </summary>
		internal static Theme DenaliLightTheme = new Theme(new Dictionary<string, object>
		{
			// Global
			{ "UmbraShadowColor", BrushUtil.FromArgb(100, 33, 150, 243) },
			{ "PenumbraShadowColor", BrushUtil.FromArgb(70, 33, 150, 243) },
			{ "AmbientShadowColor", BrushUtil.FromArgb(40, 33, 150, 243) },
			{ "ElevationMode", Theming.Implementation.ElevationMode.Shadow }
		}, new Dictionary<object, Theme>
			{
				{ ButtonDisplayStyle.Raised,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(3) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
				{ ButtonDisplayStyle.Flat,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(100, 33, 150, 243) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(3) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
					})
				},
				{ ButtonDisplayStyle.Outlined,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(30, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(3) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(3) }
							}
						},
						{ "BorderWidth", 1.0 },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
				{ ButtonDisplayStyle.Icon,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", null },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(30, 0, 0, 0) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
					})
				},
				{ ButtonDisplayStyle.Fab,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
			});

		/// <summary>
		/// Both IndigoLightGlassmorphic and IndigoLightElevated resolve to this one instance, so
		/// those two base themes cannot differ in any button value. Raised, Flat and Outlined vary
		/// their corner radius by density: Touch 18, Win10Touch 15, XamlStandard 12, Win10 4. A
		/// Flat button at XamlStandard therefore gets CornerRadius(12), and the same button at
		/// Win10 gets CornerRadius(4). Icon and Fab stay at 28 for every density. Outlined lists
		/// FocusTextColor before HoverBackgroundColor; entries are found by key, so their order in
		/// the literal has no effect. Icon's RippleColor is null, as in the Denali table.
		/// </summary>
		internal static Theme SlingshotLightTheme = new Theme(new Dictionary<string, object>
		{
			// Global
			{ "UmbraShadowColor", BrushUtil.FromArgb(100, 33, 150, 243) },
			{ "PenumbraShadowColor", BrushUtil.FromArgb(70, 33, 150, 243) },
			{ "AmbientShadowColor", BrushUtil.FromArgb(40, 33, 150, 243) },
			{ "ElevationMode", Theming.Implementation.ElevationMode.Shadow }
		}, new Dictionary<object, Theme>
			{
				{ ButtonDisplayStyle.Raised,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(18) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(15) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(12) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 94, 117, 210) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 76, 95, 171) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
				{ ButtonDisplayStyle.Flat,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(100, 33, 150, 243) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(18) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(15) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(12) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(76, 33, 150, 243) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(51, 33, 150, 243) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
					})
				},
				{ ButtonDisplayStyle.Outlined,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(30, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(18) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(15) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(12) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", 1.0 },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 94, 117, 210) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 76, 95, 171) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(26, 110, 137, 247) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(50, 110, 137, 247) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(76, 110, 137, 247) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(51, 110, 137, 247) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
					})
				},
				{ ButtonDisplayStyle.Icon,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", null },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(51, 178, 191, 220) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(51, 178, 191, 220) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
					})
				},
				{ ButtonDisplayStyle.Fab,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 94, 117, 210) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 76, 95, 171) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
			});

		/// <summary>
		/// Both IndigoDarkGlassmorphic and IndigoDarkElevated resolve to this instance. Its global
		/// entries match SlingshotLightTheme exactly. Raised is the only style here with
		/// FocusElevation 0; the others use 2. Raised, Flat and Outlined use DisabledTextColor
		/// alpha 90 on 255,255,255, while Icon and Fab keep alpha 66 on 0,0,0 as in the light
		/// tables. The Icon entry matches SlingshotLightTheme's Icon value for value, and the Fab
		/// entry matches DenaliLightTheme's Fab value for value. An edit meant for every table must
		/// therefore be repeated in each copy. Raised stores alpha 0 for BorderColor and
		/// RippleColor.
		/// </summary>
		internal static Theme SlingshotDarkTheme = new Theme(new Dictionary<string, object>
		{
			// Global
			{ "UmbraShadowColor", BrushUtil.FromArgb(100, 33, 150, 243) },
			{ "PenumbraShadowColor", BrushUtil.FromArgb(70, 33, 150, 243) },
			{ "AmbientShadowColor", BrushUtil.FromArgb(40, 33, 150, 243) },
			{ "ElevationMode", Theming.Implementation.ElevationMode.Shadow }
		}, new Dictionary<object, Theme>
			{
				{ ButtonDisplayStyle.Raised,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(90, 110, 137, 247) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(90, 255, 255, 255) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 0 },
						{ "BorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(18) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(15) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(12) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 94, 117, 210) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 83, 103, 186) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
				{ ButtonDisplayStyle.Flat,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(90, 255, 255, 255) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(18) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(15) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(12) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(26, 33, 150, 243) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(76, 110, 137, 247) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(51, 110, 137, 247) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 119, 119, 119) },
					})
				},
				{ ButtonDisplayStyle.Outlined,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(90, 110, 137, 247) },
						{ "DisabledTextColor", BrushUtil.FromArgb(90, 255, 255, 255) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "RippleColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(18) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(15) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(12) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(4) }
							}
						},
						{ "BorderWidth", 1.0 },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(26, 110, 137, 247) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "SelectedBackgroundColor", BrushUtil.FromArgb(76, 110, 137, 247) },
						{ "SelectedTextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
						{ "HoverSelectedBackgroundColor", BrushUtil.FromArgb(51, 110, 137, 247) },
						{ "HoverSelectedTextColor", BrushUtil.FromArgb(255, 110, 137, 247) },
					})
				},
				{ ButtonDisplayStyle.Icon,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", null },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(0, 0, 0, 0) },
						{ "TextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(51, 178, 191, 220) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(51, 178, 191, 220) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 0, 0, 0) },
					})
				},
				{ ButtonDisplayStyle.Fab,
					new Theme(new Dictionary<string, object>
					{
						{ "DisabledBackgroundColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledBorderColor", BrushUtil.FromArgb(10, 0, 0, 0) },
						{ "DisabledTextColor", BrushUtil.FromArgb(66, 0, 0, 0) },
						{ "DisabledElevation", 0 },
						{ "RestingElevation", 0 },
						{ "HoverElevation", 0 },
						{ "FocusElevation", 2 },
						{ "BorderColor", BrushUtil.FromArgb(138, 0, 0, 0) },
						{ "RippleColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "CornerRadius", new Dictionary<Theming.Implementation.ControlDisplayDensity, CornerRadius>
							{
								{ Theming.Implementation.ControlDisplayDensity.Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10Touch, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.XamlStandard, new CornerRadius(28) },
								{ Theming.Implementation.ControlDisplayDensity.Win10, new CornerRadius(28) }
							}
						},
						{ "BorderWidth", double.NaN },
						{ "BackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243) },
						{ "TextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
						{ "HoverBackgroundColor", BrushUtil.FromArgb(255, 27, 135, 220) },
						{ "FocusBackgroundColor", BrushUtil.FromArgb(255, 21, 112, 184) },
						{ "FocusTextColor", BrushUtil.FromArgb(255, 255, 255, 255) },
					})
				},
			});

		/// <summary>
		/// Maps six BaseControlTheme keys onto four Theme objects. The two Glassmorphic keys and
		/// the two Elevated keys share the SlingshotLight and SlingshotDark instances. Because
		/// static initializers run in textual order, this field must stay below the four theme
		/// fields; moved above them, it would capture null values when its dictionary is built. For
		/// example, IndigoDarkElevated resolves to SlingshotDarkTheme, where a Raised button finds
		/// BackgroundColor FromArgb(255, 110, 137, 247) and, at Win10 density, CornerRadius(4). The
		/// second argument, MaterialLight, matches _initialTheme. A repeated key in this
		/// initializer would throw while the type initializes.
		/// </summary>
		internal static ThemeResolver Resolver = new ThemeResolver(new Dictionary<Theming.Implementation.BaseControlTheme, Theme>
		{
			{ Theming.Implementation.BaseControlTheme.MaterialLight, MaterialLightTheme },
			{ Theming.Implementation.BaseControlTheme.IndigoLight, DenaliLightTheme },
			{ Theming.Implementation.BaseControlTheme.IndigoLightGlassmorphic, SlingshotLightTheme },
			{ Theming.Implementation.BaseControlTheme.IndigoDarkGlassmorphic, SlingshotDarkTheme },
			{ Theming.Implementation.BaseControlTheme.IndigoLightElevated, SlingshotLightTheme },
			{ Theming.Implementation.BaseControlTheme.IndigoDarkElevated, SlingshotDarkTheme },
		}, Theming.Implementation.BaseControlTheme.MaterialLight);

		#endregion //Themes
	#endregion //Infragistics Source Cleanup (Region)
    }
}
#endregion //XamButton
