using Infragistics.Controls.Theming.Implementation;
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Infragistics;
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Inputs.Implementation;
using System.Windows.Media;
using IG = Infragistics;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Inputs
{
    public class XamIcon : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
		#region Constructors
		/// <summary>
		/// Wraps an existing engine object. The engine's ExternalObject is pointed back at this
		/// control, and its PropertyChanged is subscribed before OnCreateImplementation runs. That
		/// order means changes the engine raises while it receives its container are already
		/// mirrored into the dependency properties.
		/// </summary>
		internal XamIcon(Infragistics.Controls.Inputs.Implementation.Icon impl)
		{
			this._implementation = impl;
			// The back-reference lets the engine find the control that wraps it.
			// IWidgetExternalObject.InternalObject gives the matching link from this side.
			this._implementation.ExternalObject = this;

				// The implicit conversion works because Icon implements INotifyPropertyChanged.
				// The null test only fails when impl itself is null.
				INotifyPropertyChanged inpc = this._implementation;
				if (inpc != null)
					inpc.PropertyChanged += new PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);

			// This must run after the subscription above. It sets the default style key, hooks
			// SizeChanged and hands the engine the Grid it draws into.
			OnCreateImplementation();
		}

        /// <summary>
        /// Each control built through this constructor gets its own new engine object. Nothing else
        /// shares it.
        /// </summary>
        public XamIcon()
            : this(new Infragistics.Controls.Inputs.Implementation.Icon()) 
		{
		}
		#endregion // Constructors

        #region Methods

			#region Public Methods

		#region ExportSerializedVisualModel
		/// <summary>
		/// Returns a serialized representation of the VisualModel object.
		/// </summary>		
		/// <returns>A serialized representation of the VisualModel object.</returns>
		public string ExportSerializedVisualModel()
		{
						// Delegates directly to the engine, so the result reflects the engine's
						// state and not the dependency property values. The two can differ only
						// while a change is still being synchronised.
						return this.Implementation.ExportSerializedVisualModel();
		}
		#endregion //ExportSerializedVisualModel


		#region ExportVisualModel
		/// <summary>
		/// Returns a snapshot of the current state of the control in a visual model form.
		/// </summary>
		/// <returns>A snapshot of the current state of the control in a visual model form</returns>
		public IconVisualModelExport ExportVisualModel()
		{
						// Same delegation as ExportSerializedVisualModel. The snapshot comes
						// entirely from the engine.
						return this.Implementation.ExportVisualModel();
		}
		#endregion //ExportVisualModel

			#endregion // Public Methods

			#region Private/Internal Methods

			/// <summary>
			/// Pushes a value from a dependency property into the engine. While the setter runs,
			/// _innerPropertyBeingSet holds the engine's name for that property. The engine's
			/// echoing PropertyChanged is then dropped in OnImplementation_PropertyChangedImpl
			/// instead of being written back with SetCurrentValue. propertyName must be the name
			/// the engine reports, not the dependency property's name. That is why all four font
			/// properties pass "TextStyle".
			/// </summary>
			internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamIcon
			{
				// Saves the previous name so that nested calls restore it. This matters when an
				// engine setter causes another dependency property to change, which calls
				// SetInnerProperty again.
				string oldPropertyBeingSet = d._innerPropertyBeingSet;
				d._innerPropertyBeingSet = propertyName;
				try
				{
					setter(d, newValue);
				}
				finally
				{
					// Restored in finally so that an exception thrown by the engine setter cannot
					// leave a stale name behind. A stale name would suppress every later engine
					// notification for that property.
					d._innerPropertyBeingSet = oldPropertyBeingSet;
				}
			}

    /// <summary>
    /// The template must contain a ContentControl named PART_CONTENT. If the part is missing, the
    /// next line throws NullReferenceException. If the part has another type, the cast throws
    /// InvalidCastException. The Grid was created once in OnCreateImplementation, so applying a
    /// template again moves that same Grid into the new part.
    /// </summary>
    public override void OnApplyTemplate()
    {
        base.OnApplyTemplate();
		// This is the element of the template that hosts the engine's drawing surface.
		if (RootContent != null)
			RootContent.Content = null;
		RootContent = (ContentControl)GetTemplateChild("PART_CONTENT");
		// _contentGrid is the container already given to the engine. The engine keeps drawing into
		// it whether or not a template has been applied.
		RootContent.Content = _contentGrid;
    }

	internal ContentControl RootContent { get; set; }

			#endregion // Private/Internal Methods

        #endregion // Methods

		#region Properties

		#region ActualFillProperty
		/// <summary>
		/// The dependency property for the <see cref="ActualFill"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualFillPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualFill",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultFill,
				null
				);

		/// <summary>
		/// The dependency property for the <see cref="ActualFill"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualFillProperty = ActualFillPropertyKey.DependencyProperty;

		#endregion // ActualFillProperty

		#region ActualStrokeProperty
		/// <summary>
		/// The dependency property for the <see cref="ActualStroke"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualStrokePropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualStroke",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultStroke,
				null
				);

		/// <summary>
		/// The dependency property for the <see cref="ActualStroke"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualStrokeProperty = ActualStrokePropertyKey.DependencyProperty;

		#endregion // ActualStrokeProperty

		#region ActualStrokeWidthProperty
		/// <summary>
		/// The dependency property for the <see cref="ActualStrokeWidth"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualStrokeWidthPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualStrokeWidth",
				typeof(double),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultStrokeWidth,
				null
				);

		/// <summary>
		/// The dependency property for the <see cref="ActualStrokeWidth"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualStrokeWidthProperty = ActualStrokeWidthPropertyKey.DependencyProperty;

		#endregion // ActualStrokeWidthProperty

		#region ActualTextColorProperty
		/// <summary>
		/// The dependency property for the <see cref="ActualTextColor"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualTextColorPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualTextColor",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultTextColor,
				null
				);

		/// <summary>
		/// The dependency property for the <see cref="ActualTextColor"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualTextColorProperty = ActualTextColorPropertyKey.DependencyProperty;

		#endregion // ActualTextColorProperty
		#region ActualViewBoxHeightProperty

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxHeight"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualViewBoxHeightPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualViewBoxHeight",
				typeof(double),
				typeof(XamIcon),
				24.0,
				null);

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxHeight"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualViewBoxHeightProperty = ActualViewBoxHeightPropertyKey.DependencyProperty;
        #endregion // ActualViewBoxHeightProperty
		#region ActualViewBoxLeftProperty

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxLeft"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualViewBoxLeftPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualViewBoxLeft",
				typeof(double),
				typeof(XamIcon),
				0.0,
				null);

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxLeft"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualViewBoxLeftProperty = ActualViewBoxLeftPropertyKey.DependencyProperty;
        #endregion // ActualViewBoxLeftProperty
		#region ActualViewBoxTopProperty

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxTop"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualViewBoxTopPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualViewBoxTop",
				typeof(double),
				typeof(XamIcon),
				0.0,
				null);

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxTop"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualViewBoxTopProperty = ActualViewBoxTopPropertyKey.DependencyProperty;
        #endregion // ActualViewBoxTopProperty
		#region ActualViewBoxWidthProperty

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxWidth"/> property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualViewBoxWidthPropertyKey = 
			DependencyPropertyUtilities.RegisterReadOnly(
				"ActualViewBoxWidth",
				typeof(double),
				typeof(XamIcon),
				24.0,
				null);

		/// <summary>
		/// The dependency property for the <see cref="ActualViewBoxWidth"/> property.
		/// </summary>
		public static readonly DependencyProperty ActualViewBoxWidthProperty = ActualViewBoxWidthPropertyKey.DependencyProperty;
        #endregion // ActualViewBoxWidthProperty

		#region BaseThemeProperty
		/// <summary>
		/// The dependency property for the <see cref="BaseTheme"/> property.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty = 
			DependencyPropertyUtilities.Register(
				"BaseTheme",
				typeof(BaseControlTheme),
				typeof(XamIcon),
				BaseControlTheme.Default,
				(d, e) =>
				{
					// Runs for every change of BaseTheme, including SetCurrentValue calls coming
					// from the engine. The matching name "BaseTheme" stops those calls from
					// echoing back.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme");
				}
				);
		#endregion // BaseThemeProperty

		#region DataURLProperty
		/// <summary>
		/// The dependency property for the <see cref="DataURL"/> property.
		/// </summary>
		public static readonly DependencyProperty DataURLProperty = 
			DependencyPropertyUtilities.Register(
				"DataURL",
				typeof(string),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// The engine receives the string unchanged. A null string is passed through as
					// null.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.DataURL = (string)v, "DataURL");
				}
				);

		#endregion // DataURLProperty

		#region FillProperty
		/// <summary>
		/// The dependency property for the <see cref="Fill"/> property.
		/// </summary>
		public static readonly DependencyProperty FillProperty = 
			DependencyPropertyUtilities.Register(
				"Fill",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultFill,
				(d, e) =>
				{
					// "Fill" matches the engine's notification name, so the engine's own
					// PropertyChanged for Fill is ignored while this set runs.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.Fill = (Brush)v, "Fill");
				}
				);

		#endregion // FillProperty
		#region FillColorsProperty
		/// <summary>
		/// The dependency property for the <see cref="FillColors"/> property.
		/// </summary>
		public static readonly DependencyProperty FillColorsProperty = 
			DependencyPropertyUtilities.Register(
				"FillColors",
				typeof(BrushCollection),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// The collection instance itself is handed to the engine.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.FillColors = (BrushCollection)v, "FillColors");
				}
				);
		#endregion // FillColorsProperty

		#region FontFamilyProperty
		/// <summary>
		/// The dependency property for the <see cref="FontFamily"/> property.
		/// </summary>
		public static readonly DependencyProperty FontFamilyProperty = 
			DependencyPropertyUtilities.Register(
				"FontFamily",
				typeof(FontFamily),
				typeof(XamIcon),
				new FontFamily("Verdana"),
				(d, e) => {
					// The engine keeps all font settings in one TextStyle value, so each font
					// property rebuilds it from the current TextStyle. The fixed arguments 13,
					// Normal and Normal are the fallbacks for the other font parts. They match the
					// registered defaults of FontSize, FontWeight and FontStyle. The echo name is
					// "TextStyle" because that is what the engine reports for any font change.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontFamily(c.Implementation.TextStyle, (FontFamily)v, 13, FontWeights.Normal, FontStyles.Normal), "TextStyle");
				}
				);

		#endregion // FontFamilyProperty

		#region FontSizeProperty
		/// <summary>
		/// The dependency property for the <see cref="FontSize"/> property.
		/// </summary>
		public static readonly DependencyProperty FontSizeProperty = 
			DependencyPropertyUtilities.Register(
				"FontSize",
				typeof(double),
				typeof(XamIcon),
				13d,
				(d, e) => {
					// Rebuilds TextStyle with the new size. "Verdana", Normal and Normal are used
					// as fallbacks for the parts not being changed, and they match the other font
					// defaults.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontSize(c.Implementation.TextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "TextStyle");
				}
				);

		#endregion // FontSizeProperty

		#region FontStyleProperty
		/// <summary>
		/// The dependency property for the <see cref="FontStyle"/> property.
		/// </summary>
		public static readonly DependencyProperty FontStyleProperty = 
			DependencyPropertyUtilities.Register(
				"FontStyle",
				typeof(FontStyle),
				typeof(XamIcon),
				FontStyles.Normal,
				(d, e) => {
					// Rebuilds TextStyle with the new style. "Verdana", 13 and Normal match the
					// defaults registered for the other font properties.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontStyle(c.Implementation.TextStyle, (FontStyle)v, "Verdana", 13, FontWeights.Normal), "TextStyle");
				}
				);

		#endregion // FontStyleProperty

		#region FontWeightProperty
		/// <summary>
		/// The dependency property for the <see cref="FontWeight"/> property.
		/// </summary>
		public static readonly DependencyProperty FontWeightProperty = 
			DependencyPropertyUtilities.Register(
				"FontWeight",
				typeof(FontWeight),
				typeof(XamIcon),
				FontWeights.Normal,
				(d, e) => {
					// Rebuilds TextStyle with the new weight. "Verdana", 13 and Normal match the
					// other font defaults.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.TextStyle = FontUtil.SetFontWeight(c.Implementation.TextStyle, (FontWeight)v, "Verdana", 13, FontStyles.Normal), "TextStyle");
				}
				);

		#endregion // FontWeightProperty

		#region HoverFillProperty
		/// <summary>
		/// The dependency property for the <see cref="HoverFill"/> property.
		/// </summary>
		public static readonly DependencyProperty HoverFillProperty = 
			DependencyPropertyUtilities.Register(
				"HoverFill",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultHoverFill,
				(d, e) =>
				{
					// Like Fill, the default comes from the engine's own static default, so the
					// two sides start out equal.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.HoverFill = (Brush)v, "HoverFill");
				}
				);

		#endregion // HoverFillProperty

		#region HoverStrokeProperty
		/// <summary>
		/// The dependency property for the <see cref="HoverStroke"/> property.
		/// </summary>
		public static readonly DependencyProperty HoverStrokeProperty = 
			DependencyPropertyUtilities.Register(
				"HoverStroke",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultHoverStroke,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.HoverStroke = (Brush)v, "HoverStroke");
				}
				);

		#endregion // HoverStrokeProperty

		#region HoverStrokeThicknessProperty
		/// <summary>
		/// The dependency property for the <see cref="HoverStrokeThickness"/> property.
		/// </summary>
		public static readonly DependencyProperty HoverStrokeThicknessProperty = 
			DependencyPropertyUtilities.Register(
				"HoverStrokeThickness",
				typeof(double),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultHoverStrokeWidth,
				(d, e) =>
				{
					// The default is the engine's DefaultHoverStrokeWidth, which is separate from
					// DefaultStrokeWidth.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.HoverStrokeThickness = (double)v, "HoverStrokeThickness");
				}
				);

		#endregion // HoverStrokeThicknessProperty

		#region HoverTextColorProperty
		/// <summary>
		/// The dependency property for the <see cref="HoverTextColor"/> property.
		/// </summary>
		public static readonly DependencyProperty HoverTextColorProperty = 
			DependencyPropertyUtilities.Register(
				"HoverTextColor",
				typeof(Brush),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// The default is null. The engine receives null until a brush is set.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.HoverTextColor = (Brush)v, "HoverTextColor");
				}
				);

		#endregion // HoverTextColorProperty

		#region IsDisabledProperty
		/// <summary>
		/// The dependency property for the <see cref="IsDisabled"/> property.
		/// </summary>
		public static readonly DependencyProperty IsDisabledProperty = 
			DependencyPropertyUtilities.Register(
				"IsDisabled",
				typeof(bool),
				typeof(XamIcon),
				false,
				(d, e) =>
				{
					// Forwarded like the other properties. This value is independent of
					// UIElement.IsEnabled.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled");
				}
				);

		#endregion // IsDisabledProperty

		#region IsHoverProperty
		/// <summary>
		/// The dependency property for the <see cref="IsHover"/> property.
		/// </summary>
		public static readonly DependencyProperty IsHoverProperty = 
			DependencyPropertyUtilities.Register(
				"IsHover",
				typeof(bool),
				typeof(XamIcon),
				false,
				(d, e) =>
				{
					// Forwarded like the other properties. Nothing in this class sets it from
					// mouse input.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.IsHover = (bool)v, "IsHover");
				}
				);

		#endregion // IsHoverProperty

		#region OpacityProperty
		/// <summary>
		/// The dependency property for the <see cref="Opacity"/> property.
		/// </summary>
		public static readonly DependencyProperty OpacityProperty = 
			DependencyPropertyUtilities.Register(
				"Opacity",
				typeof(double),
				typeof(XamIcon),
				1.0d,
				(d, e) => {
					// Registered on XamIcon as its own property, separate from UIElement.Opacity,
					// and forwarded to the engine. The default is 1.0.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.Opacity = (double)v, "Opacity");
				}
				);

		#endregion // OpacityProperty

		#region PrimaryFillColorProperty
		/// <summary>
		/// The dependency property for the <see cref="PrimaryFillColor"/> property.
		/// </summary>
		public static readonly DependencyProperty PrimaryFillColorProperty = 
			DependencyPropertyUtilities.Register(
				"PrimaryFillColor",
				typeof(Brush),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.PrimaryFillColor = (Brush)v, "PrimaryFillColor");
				}
				);

		#endregion // PrimaryFillColorProperty

		#region PrimaryStrokeColorProperty
		/// <summary>
		/// The dependency property for the <see cref="PrimaryStrokeColor"/> property.
		/// </summary>
		public static readonly DependencyProperty PrimaryStrokeColorProperty = 
			DependencyPropertyUtilities.Register(
				"PrimaryStrokeColor",
				typeof(Brush),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.PrimaryStrokeColor = (Brush)v, "PrimaryStrokeColor");
				}
				);

		#endregion // PrimaryStrokeColorProperty
		#region SecondaryFillColorProperty

		/// <summary>
		/// The dependency property for the <see cref="SecondaryFillColor"/> property.
		/// </summary>
		public static readonly DependencyProperty SecondaryFillColorProperty = 
			DependencyPropertyUtilities.Register(
				"SecondaryFillColor",
				typeof(Brush),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.SecondaryFillColor = (Brush)v, "SecondaryFillColor");
				}
				);
        #endregion // SecondaryFillColorProperty

        #region SecondaryStrokeColorProperty
        /// <summary>
		/// The dependency property for the <see cref="SecondaryStrokeColor"/> property.
		/// </summary>
		public static readonly DependencyProperty SecondaryStrokeColorProperty = 
			DependencyPropertyUtilities.Register(
				"SecondaryStrokeColor",
				typeof(Brush),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.SecondaryStrokeColor = (Brush)v, "SecondaryStrokeColor");
				}
				);

		#endregion // SecondaryStrokeColorProperty

		#region SourceProperty
		/// <summary>
		/// The dependency property for the <see cref="Source"/> property.
		/// </summary>
		public static readonly DependencyProperty SourceProperty = 
			DependencyPropertyUtilities.Register(
				"Source",
				typeof(object),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// Typed as object, so any value, including an SVG markup string, goes to the
					// engine without conversion.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.Source = v, "Source");
				}
				);

		#endregion // SourceProperty

		#region StrokeProperty
		/// <summary>
		/// The dependency property for the <see cref="Stroke"/> property.
		/// </summary>
		public static readonly DependencyProperty StrokeProperty = 
			DependencyPropertyUtilities.Register(
				"Stroke",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultStroke,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.Stroke = (Brush)v, "Stroke");
				}
				);

		#endregion // StrokeProperty

        #region StrokeColorsProperty
        /// <summary>
		/// The dependency property for the <see cref="StrokeColors"/> property.
		/// </summary>
		public static readonly DependencyProperty StrokeColorsProperty = 
			DependencyPropertyUtilities.Register(
				"StrokeColors",
				typeof(BrushCollection),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.StrokeColors = (BrushCollection)v, "StrokeColors");
				}
				);

		#endregion // StrokeColorsProperty

		#region StrokeWidthProperty
		/// <summary>
		/// The dependency property for the <see cref="StrokeWidth"/> property.
		/// </summary>
		public static readonly DependencyProperty StrokeWidthProperty = 
			DependencyPropertyUtilities.Register(
				"StrokeWidth",
				typeof(double),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultStrokeWidth,
				(d, e) =>
				{
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.StrokeWidth = (double)v, "StrokeWidth");
				}
				);

		#endregion // StrokeWidthProperty


		#region SVGProperty
		/// <summary>
		/// The dependency property for the <see cref="SVG"/> property.
		/// </summary>
		public static readonly DependencyProperty SVGProperty = 
			DependencyPropertyUtilities.Register(
				"SVG",
				typeof(string),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// The engine receives the markup string unchanged.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.SVG = (string)v, "SVG");
				}
				);

		#endregion // SVGProperty

		#region SVGPathProperty
		/// <summary>
		/// The dependency property for the <see cref="SVGPath"/> property.
		/// </summary>
		public static readonly DependencyProperty SVGPathProperty = 
			DependencyPropertyUtilities.Register(
				"SVGPath",
				typeof(string),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// The engine receives the path data string unchanged.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.SVGPath = (string)v, "SVGPath");
				}
				);

		#endregion // SVGPathProperty

		#region SVGPathsProperty
		/// <summary>
		/// The dependency property for the <see cref="SVGPaths"/> property.
		/// </summary>
		public static readonly DependencyProperty SVGPathsProperty = 
			DependencyPropertyUtilities.Register(
				"SVGPaths",
				typeof(string[]),
				typeof(XamIcon),
				null,
				(d, e) =>
				{
					// The array instance itself goes to the engine. Changing its elements
					// afterwards does not raise a property change.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.SVGPaths = (string[])v, "SVGPaths");
				}
				);

		#endregion // SVGPathsProperty

		#region TextColorProperty
		/// <summary>
		/// The dependency property for the <see cref="TextColor"/> property.
		/// </summary>
		public static readonly DependencyProperty TextColorProperty = 
			DependencyPropertyUtilities.Register(
				"TextColor",
				typeof(Brush),
				typeof(XamIcon),
				Infragistics.Controls.Inputs.Implementation.Icon.DefaultTextColor,
				(d, e) =>
				{
					// The default is the engine's DefaultTextColor, the same default
					// ActualTextColor starts with.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.TextColor = (Brush)v, "TextColor");
				}
				);

		#endregion // TextColorProperty


		#region ViewBoxHeightProperty
		/// <summary>
		/// The dependency property for the <see cref="ViewBoxHeight"/> property.
		/// </summary>
		public static readonly DependencyProperty ViewBoxHeightProperty = 
			DependencyPropertyUtilities.Register(
				"ViewBoxHeight",
				typeof(double),
				typeof(XamIcon),
				Double.NaN,
				(d, e) =>
				{
					// NaN is the default for all four ViewBox inputs and is passed to the engine
					// as is. The ActualViewBox values start at 0, 0, 24 and 24, and they change
					// only when the engine reports them.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.ViewBoxHeight = (double)v, "ViewBoxHeight");
				}
				);

		#endregion // ViewBoxHeightProperty

		#region ViewBoxLeftProperty
		/// <summary>
		/// The dependency property for the <see cref="ViewBoxLeft"/> property.
		/// </summary>
		public static readonly DependencyProperty ViewBoxLeftProperty = 
			DependencyPropertyUtilities.Register(
				"ViewBoxLeft",
				typeof(double),
				typeof(XamIcon),
				Double.NaN,
				(d, e) =>
				{
					// The default is NaN, like the other ViewBox inputs.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.ViewBoxLeft = (double)v, "ViewBoxLeft");
				}
				);

		#endregion // ViewBoxLeftProperty

		#region ViewBoxTopProperty
		/// <summary>
		/// The dependency property for the <see cref="ViewBoxTop"/> property.
		/// </summary>
		public static readonly DependencyProperty ViewBoxTopProperty = 
			DependencyPropertyUtilities.Register(
				"ViewBoxTop",
				typeof(double),
				typeof(XamIcon),
				Double.NaN,
				(d, e) =>
				{
					// The default is NaN, like the other ViewBox inputs.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.ViewBoxTop = (double)v, "ViewBoxTop");
				}
				);

		#endregion // ViewBoxTopProperty

		#region ViewBoxWidthProperty
		/// <summary>
		/// The dependency property for the <see cref="ViewBoxWidth"/> property.
		/// </summary>
		public static readonly DependencyProperty ViewBoxWidthProperty = 
			DependencyPropertyUtilities.Register(
				"ViewBoxWidth",
				typeof(double),
				typeof(XamIcon),
				Double.NaN,
				(d, e) =>
				{
					// The default is NaN, like the other ViewBox inputs.
					SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c.Implementation.ViewBoxWidth = (double)v, "ViewBoxWidth");
				}
				);

		#endregion // ViewBoxWidthProperty

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the fill color of the icon path(s).
		/// </summary>
		public System.Windows.Media.Brush Fill
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(FillProperty);
			}

			set
			{
				this.SetValue(FillProperty, (object)value);
			}
		}


		#endregion //Fill

		#region BrushCollection (Read-Write ValueType: BrushCollection; Nullable: True)

		/// <summary>
		/// Gets/sets the collection of colors to be substituted into the fill of paths in the associated icon.
		/// </summary>
		public Infragistics.BrushCollection FillColors
		{
			get
			{
				return (BrushCollection)GetValue(FillColorsProperty);
			}

			set
			{
				this.SetValue(FillColorsProperty, (object)value);
			}
		}


		#endregion //FillColors

		#region String (Read-Write ValueType: String; Nullable: True)

		/// <summary>
		/// Gets/sets a data URL that the control will try to fetch an icon from.
		/// </summary>
		public string DataURL
		{
			get
			{
				return (string)GetValue(DataURLProperty);
			}

			set
			{
				this.SetValue(DataURLProperty, (object)value);
			}
		}


		#endregion //DataURL

		#region FontFamily (Read-Write ValueType: FontFamily; Nullable: True)

		/// <summary>
		/// Gets/sets the font family used for the icon text.
		/// </summary>
		public new FontFamily FontFamily
		{
			get
			{
				return (FontFamily)GetValue(FontFamilyProperty);
			}

			set
			{
				this.SetValue(FontFamilyProperty, (object)value);
			}
		}


		#endregion //FontFamily

		#region Double (Read-Write ValueType: Double; Nullable: False)

		/// <summary>
		/// Gets/sets the font size used for the icon text.
		/// </summary>
		public new double FontSize
		{
			get
			{
				return (double)GetValue(FontSizeProperty);
			}

			set
			{
				this.SetValue(FontSizeProperty, (object)value);
			}
		}


		#endregion //FontSize

		#region FontStyle (Read-Write ValueType: FontStyle; Nullable: False)

		/// <summary>
		/// Gets/sets the font style used for the icon text.
		/// </summary>
		public new FontStyle FontStyle
		{
			get
			{
				return (FontStyle)GetValue(FontStyleProperty);
			}

			set
			{
				this.SetValue(FontStyleProperty, (object)value);
			}
		}


		#endregion //FontStyle

		#region FontWeight (Read-Write ValueType: FontWeight; Nullable: False)

		/// <summary>
		/// Gets/sets the font weight used for the icon text.
		/// </summary>
		public new FontWeight FontWeight
		{
			get
			{
				return (FontWeight)GetValue(FontWeightProperty);
			}

			set
			{
				this.SetValue(FontWeightProperty, (object)value);
			}
		}


		#endregion //FontWeight

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Gets/sets the thickness of the stroke of the icon path(s).
		/// </summary>
		public double StrokeWidth
		{
			get
			{
				return (double)GetValue(StrokeWidthProperty);
			}

			set
			{
				this.SetValue(StrokeWidthProperty, (object)value);
			}
		}


		#endregion //StrokeWidth

		#region String (Read-Write ValueType: String; Nullable: True)

		/// <summary>
		/// Gets/sets an exact SVG markup string which will be rendered as the Icon content.
		/// </summary>
		public string SVG
		{
			get
			{
				return (string)GetValue(SVGProperty);
			}

			set
			{
				this.SetValue(SVGProperty, (object)value);
			}
		}


		#endregion //SVG

		#region String (Read-Write ValueType: String; Nullable: True)

		/// <summary>
		/// Gets/sets a string which will be used as the 'd' attribute of an added path tag when rendering the Icon content.
		/// </summary>
		public string SVGPath
		{
			get
			{
				return (string)GetValue(SVGPathProperty);
			}

			set
			{
				this.SetValue(SVGPathProperty, (object)value);
			}
		}


		#endregion //SVGPath

		#region Array (Read-Write ValueType: String[]; Nullable: True)

		/// <summary>
		/// Gets/sets an array of strings which will each be used as the 'd' attribute of an added path tag when rendering the Icon content.
		/// </summary>
		public string[] SVGPaths
		{
			get
			{
				return (string[])GetValue(SVGPathsProperty);
			}

			set
			{
				this.SetValue(SVGPathsProperty, (object)value);
			}
		}


		#endregion //SVGPaths

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the color used for the icon text.
		/// </summary>
		public System.Windows.Media.Brush TextColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(TextColorProperty);
			}

			set
			{
				this.SetValue(TextColorProperty, (object)value);
			}
		}


		#endregion //TextColor

		#region internal Icon (Read-Only ValueType: Icon; Nullable: False)

		/// <summary>
		/// Gets the implementation object for this wpf object.
		/// </summary>
		internal Infragistics.Controls.Inputs.Implementation.Icon Implementation
		{
			get
			{
				return this._implementation;
			}
		}


		#endregion //Implementation

		#region InternalObject

		/// <summary>
		/// Explicit implementation of IWidgetExternalObject. It exposes the engine as an object for
		/// the other side of the link made in the constructor.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{
			get
			{
				return this.Implementation;
			}
		}

		#endregion //InternalObject

		#region Boolean (Read-Write ValueType: Boolean; Nullable: False)

		/// <summary>
		/// Gets/sets a value indicating whether the control is disabled.
		/// </summary>
		public bool IsDisabled
		{
			get
			{
				return (bool)GetValue(IsDisabledProperty);
			}

			set
			{
				this.SetValue(IsDisabledProperty, (object)value);
			}
		}


		#endregion //IsDisabled

		#region Boolean (Read-Write ValueType: Boolean; Nullable: False)

		/// <summary>
		/// Gets/sets a value indicating whether to show 'over' version.
		/// </summary>
		public bool IsHover
		{
			get
			{
				return (bool)GetValue(IsHoverProperty);
			}

			set
			{
				this.SetValue(IsHoverProperty, (object)value);
			}
		}


		#endregion //IsHover

		#region Double (Read-Write ValueType: Double; Nullable: False)

		/// <summary>
		/// Get/sets the opacity of the items render as part of the Icon.
		/// </summary>
		public double Opacity
		{
			get
			{
				return (double)GetValue(OpacityProperty);
			}

			set
			{
				this.SetValue(OpacityProperty, (object)value);
			}
		}


		#endregion //Opacity

		#region Enum (Read-Write ValueType: BaseControlTheme; Nullable: False)

		/// <summary>
		/// Gets/sets the theme.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)GetValue(BaseThemeProperty);
			}

			set
			{
				this.SetValue(BaseThemeProperty, (object)value);
			}
		}


		#endregion //BaseTheme

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Returns the color that was used with the fill of the icon path(s) drawn.
		/// </summary>
		[DefaultValue(null)]
		public System.Windows.Media.Brush ActualFill
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(ActualFillProperty);
			}

			// The setter is private because the read-only key is needed to write the value. In
			// practice the value is written only from engine notifications.
			private set
			{
				this.SetValue(ActualFillPropertyKey, (object)value);
			}
		}


		#endregion //ActualFill

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Returns the stroke color that was used with the path(s) drawn.
		/// </summary>
		[DefaultValue(null)]
		public System.Windows.Media.Brush ActualStroke
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(ActualStrokeProperty);
			}

			private set
			{
				this.SetValue(ActualStrokePropertyKey, (object)value);
			}
		}


		#endregion //ActualStroke

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Returns the resultant StrokeWidth in effect during the last render.
		/// </summary>
		[DefaultValue(null)]
		public double ActualStrokeWidth
		{
			get
			{
				return (double)GetValue(ActualStrokeWidthProperty);
			}

			private set
			{
				this.SetValue(ActualStrokeWidthPropertyKey, (object)value);
			}
		}


		#endregion //ActualStrokeWidth

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Returns the text color in effect during the last render.
		/// </summary>
		[DefaultValue(null)]
		public System.Windows.Media.Brush ActualTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(ActualTextColorProperty);
			}

			private set
			{
				this.SetValue(ActualTextColorPropertyKey, (object)value);
			}
		}


		#endregion //ActualTextColor

		#region Double (Read-Only ValueType: Double; Nullable: False)

		/// <summary>
		/// Returns the view box height in effect during the last render.
		/// </summary>
		public double ActualViewBoxHeight
		{
			get
			{
				return (double)GetValue(ActualViewBoxHeightProperty);
			}

			private set
			{
				this.SetValue(ActualViewBoxHeightPropertyKey, (object)value);
			}
		}


		#endregion //ActualViewBoxHeight

		#region Double (Read-Only ValueType: Double; Nullable: False)

		/// <summary>
		/// Returns the view box left edge in effect during the last render.
		/// </summary>
		public double ActualViewBoxLeft
		{
			get
			{
				return (double)GetValue(ActualViewBoxLeftProperty);
			}

			private set
			{
				this.SetValue(ActualViewBoxLeftPropertyKey, (object)value);
			}
		}


		#endregion //ActualViewBoxLeft

		#region Double (Read-Only ValueType: Double; Nullable: False)

		/// <summary>
		/// Returns the view box top edge in effect during the last render.
		/// </summary>
		public double ActualViewBoxTop
		{
			get
			{
				return (double)GetValue(ActualViewBoxTopProperty);
			}

			private set
			{
				this.SetValue(ActualViewBoxTopPropertyKey, (object)value);
			}
		}


		#endregion //ActualViewBoxTop

		#region Double (Read-Only ValueType: Double; Nullable: False)

		/// <summary>
		/// Returns the view box width in effect during the last render.
		/// </summary>
		public double ActualViewBoxWidth
		{
			get
			{
				return (double)GetValue(ActualViewBoxWidthProperty);
			}

			private set
			{
				this.SetValue(ActualViewBoxWidthPropertyKey, (object)value);
			}
		}


		#endregion //ActualViewBoxWidth

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the color to be used in the HoverFill icon. If not specified, the Fill icon will be used.
		/// </summary>
		public System.Windows.Media.Brush HoverFill
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(HoverFillProperty);
			}

			set
			{
				this.SetValue(HoverFillProperty, (object)value);
			}
		}


		#endregion //HoverFill

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the color to be used in the HoverStroke icon. If not specified, the Stroke icon will be used.
		/// </summary>
		public System.Windows.Media.Brush HoverStroke
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(HoverStrokeProperty);
			}

			set
			{
				this.SetValue(HoverStrokeProperty, (object)value);
			}
		}


		#endregion //HoverStroke

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Gets/sets the thickness of the HoverStroke of the icon path(s). If not defined, the StrokeWidth will be used.
		/// </summary>
		public double HoverStrokeThickness
		{
			get
			{
				return (double)GetValue(HoverStrokeThicknessProperty);
			}

			set
			{
				this.SetValue(HoverStrokeThicknessProperty, (object)value);
			}
		}


		#endregion //HoverStrokeThickness

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the color to be used with the HoverText.
		/// </summary>
		public System.Windows.Media.Brush HoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(HoverTextColorProperty);
			}

			set
			{
				this.SetValue(HoverTextColorProperty, (object)value);
			}
		}


		#endregion //HoverTextColor

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the primary color to be used in icons drawn with multiple color regions/layers. If not specified, the Fill icon will be used.
		/// </summary>
		public System.Windows.Media.Brush PrimaryFillColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(PrimaryFillColorProperty);
			}

			set
			{
				this.SetValue(PrimaryFillColorProperty, (object)value);
			}
		}


		#endregion //PrimaryFillColor

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the primary color to be used in icons drawn with multiple color regions/layers. If not specified, the Stroke colors will be used.
		/// </summary>
		public System.Windows.Media.Brush PrimaryStrokeColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(PrimaryStrokeColorProperty);
			}

			set
			{
				this.SetValue(PrimaryStrokeColorProperty, (object)value);
			}
		}


		#endregion //PrimaryStrokeColor

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the secondary color to be used in icons drawn with multiple color regions/layers. If not specified, the Fill icon will be used.
		/// </summary>
		public System.Windows.Media.Brush SecondaryFillColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(SecondaryFillColorProperty);
			}

			set
			{
				this.SetValue(SecondaryFillColorProperty, (object)value);
			}
		}


		#endregion //SecondaryFillColor

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the secondary color to be used in icons drawn with multiple color regions/layers. If not specified, the stroke colors will be used.
		/// </summary>
		public System.Windows.Media.Brush SecondaryStrokeColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(SecondaryStrokeColorProperty);
			}

			set
			{
				this.SetValue(SecondaryStrokeColorProperty, (object)value);
			}
		}


		#endregion //SecondaryStrokeColor

		#region Object (Read-Write ValueType: Object; Nullable: True)

		/// <summary>
		/// Gets/sets an instance of a class or an exact SVG markup string.
		/// </summary>
		[DefaultValue(null)]
		public object Source
		{
			get
			{
				return (object)GetValue(SourceProperty);
			}

			set
			{
				this.SetValue(SourceProperty, (object)value);
			}
		}


		#endregion //Source

		#region Brush (Read-Write ValueType: Brush; Nullable: True)

		/// <summary>
		/// Gets/sets the stroke color used when drawing of the icon path(s).
		/// </summary>
		public System.Windows.Media.Brush Stroke
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(StrokeProperty);
			}

			set
			{
				this.SetValue(StrokeProperty, (object)value);
			}
		}


		#endregion //Stroke

		#region BrushCollection (Read-Write ValueType: BrushCollection; Nullable: True)

		/// <summary>
		/// Gets/sets the collection of colors to be substituted into the stroke of paths in the associated icon.
		/// </summary>
		public Infragistics.BrushCollection StrokeColors
		{
			get
			{
				return (BrushCollection)GetValue(StrokeColorsProperty);
			}

			set
			{
				this.SetValue(StrokeColorsProperty, (object)value);
			}
		}


		#endregion //StrokeColors

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Gets/sets the top edge y value of the icon content within the bounds of its enclosing Control.
		/// </summary>
		public double ViewBoxTop
		{
			get
			{
				return (double)GetValue(ViewBoxTopProperty);
			}

			set
			{
				this.SetValue(ViewBoxTopProperty, (object)value);
			}
		}


		#endregion //ViewBoxTop

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Gets/sets the height of the icon content to fit within the bounds of its enclosing Control.
		/// </summary>
		public double ViewBoxHeight
		{
			get
			{
				return (double)GetValue(ViewBoxHeightProperty);
			}

			set
			{
				this.SetValue(ViewBoxHeightProperty, (object)value);
			}
		}


		#endregion //ViewBoxHeight

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Gets/sets the left edge x value of the icon content within the bounds of its enclosing Control.
		/// </summary>
		public double ViewBoxLeft
		{
			get
			{
				return (double)GetValue(ViewBoxLeftProperty);
			}

			set
			{
				this.SetValue(ViewBoxLeftProperty, (object)value);
			}
		}


		#endregion //ViewBoxLeft

		#region Double (Read-Write ValueType: Double; Nullable: True)

		/// <summary>
		/// Gets/sets the width of the icon content to fit within the bounds of its enclosing Control.
		/// </summary>
		public double ViewBoxWidth
		{
			get
			{
				return (double)GetValue(ViewBoxWidthProperty);
			}

			set
			{
				this.SetValue(ViewBoxWidthProperty, (object)value);
			}
		}


		#endregion //ViewBoxWidth

		#endregion // Properties		

		#region Event Handlers

		#region OnImplementation_PropertyChanged

		/// <summary>
		/// Drops the notification for the property that SetInnerProperty is currently pushing into
		/// the engine. Without this, the engine's echo would call SetCurrentValue on the same
		/// dependency property while its change callback is still running.
		/// </summary>
		void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet) return;
			this.OnImplementation_PropertyChanged(e.PropertyName);
		}

		#endregion OnImplementation_PropertyChanged

		#region XamIcon_SizeChanged
		/// <summary>
		/// Copies the control's Width and Height into the engine on every size change. These are
		/// the requested sizes, not ActualWidth and ActualHeight, so they are NaN when no size has
		/// been set explicitly.
		/// </summary>
		private void XamIcon_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			this.Implementation.Width = this.Width;
			this.Implementation.Height = this.Height;
		}
		#endregion //XamIcon_SizeChanged
		#endregion // Event Handlers

		#region Protected/Internal Methods

		#region OnAttachedToUI

		/// <summary>
		/// Forwards to the engine. It must be paired with OnDetachedFromUI.
		/// </summary>
		public void OnAttachedToUI()
		{
			this.Implementation.OnAttachedToUI();
		}
		#endregion OnAttachedToUI

		#region OnCreateImplementation

		/// <summary>
		/// Called once from the constructor. The Grid created here is the only container given to
		/// the engine through this path, and OnApplyTemplate later places it in the template.
		/// </summary>
		private void OnCreateImplementation()
		{
			this.DefaultStyleKey = typeof(XamIcon);
			this.SizeChanged += new SizeChangedEventHandler(XamIcon_SizeChanged);
			_contentGrid = new Grid();
			// The engine receives the Grid before any template exists, so it can work with the
			// container before the control is loaded.
			this.Implementation.ProvideContainer(_contentGrid);
		}
		#endregion OnCreateImplementation

		#region OnDetachedFromUI

		/// <summary>
		/// Forwards to the engine. It is the counterpart of OnAttachedToUI.
		/// </summary>
		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}
		#endregion OnDetachedFromUI

		#region OnImplementation_PropertyChanged

		/// <summary>
		/// Mirrors engine state into the dependency properties, then raises PropertyChanged. A null
		/// or empty name means that many properties may have changed, so every mirrored property is
		/// refreshed and a single event with an empty name is raised. Names not listed are neither
		/// mirrored nor raised.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// If no property name, then we've changed many properties. Update all.
			if (string.IsNullOrEmpty(propertyName))
			{
					// Read-only properties can only be written through their keys with SetValue.
					this.SetValue(XamIcon.ActualFillPropertyKey, this.Implementation.ActualFill);
					this.SetValue(XamIcon.ActualStrokePropertyKey, this.Implementation.ActualStroke);
					this.SetValue(XamIcon.ActualStrokeWidthPropertyKey, this.Implementation.ActualStrokeWidth);
					this.SetValue(XamIcon.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
					this.SetValue(XamIcon.ActualViewBoxHeightPropertyKey, this.Implementation.ActualViewBoxHeight);
					this.SetValue(XamIcon.ActualViewBoxLeftPropertyKey, this.Implementation.ActualViewBoxLeft);
					this.SetValue(XamIcon.ActualViewBoxTopPropertyKey, this.Implementation.ActualViewBoxTop);
					this.SetValue(XamIcon.ActualViewBoxWidthPropertyKey, this.Implementation.ActualViewBoxWidth);
					// SetCurrentValue changes the effective value but keeps the value source. A
					// binding or style setter on the property therefore stays in place, which
					// SetValue would replace with a local value. Each such call runs the
					// property's change callback, which sends the same value back into the engine.
					this.SetCurrentValue(XamIcon.BaseThemeProperty, this.Implementation.BaseTheme);
					this.SetCurrentValue(XamIcon.DataURLProperty, this.Implementation.DataURL);
					this.SetCurrentValue(XamIcon.FillProperty, this.Implementation.Fill);
					this.SetCurrentValue(XamIcon.FillColorsProperty, this.Implementation.FillColors);
					this.SetCurrentValue(XamIcon.HoverFillProperty, this.Implementation.HoverFill);
					this.SetCurrentValue(XamIcon.HoverStrokeProperty, this.Implementation.HoverStroke);
					this.SetCurrentValue(XamIcon.HoverStrokeThicknessProperty, this.Implementation.HoverStrokeThickness);
					this.SetCurrentValue(XamIcon.HoverTextColorProperty, this.Implementation.HoverTextColor);
					this.SetCurrentValue(XamIcon.IsDisabledProperty, this.Implementation.IsDisabled);
					this.SetCurrentValue(XamIcon.IsHoverProperty, this.Implementation.IsHover);
					this.SetCurrentValue(XamIcon.OpacityProperty, this.Implementation.Opacity);
					this.SetCurrentValue(XamIcon.PrimaryFillColorProperty, this.Implementation.PrimaryFillColor);
					this.SetCurrentValue(XamIcon.PrimaryStrokeColorProperty, this.Implementation.PrimaryStrokeColor);
					this.SetCurrentValue(XamIcon.SecondaryFillColorProperty, this.Implementation.SecondaryFillColor);
					this.SetCurrentValue(XamIcon.SecondaryStrokeColorProperty, this.Implementation.SecondaryStrokeColor);
					this.SetCurrentValue(XamIcon.SourceProperty, this.Implementation.Source);
					this.SetCurrentValue(XamIcon.StrokeProperty, this.Implementation.Stroke);
					this.SetCurrentValue(XamIcon.StrokeColorsProperty, this.Implementation.StrokeColors);
					this.SetCurrentValue(XamIcon.StrokeWidthProperty, this.Implementation.StrokeWidth);
					this.SetCurrentValue(XamIcon.SVGProperty, this.Implementation.SVG);
					this.SetCurrentValue(XamIcon.SVGPathProperty, this.Implementation.SVGPath);
					this.SetCurrentValue(XamIcon.SVGPathsProperty, this.Implementation.SVGPaths);
					this.SetCurrentValue(XamIcon.TextColorProperty, this.Implementation.TextColor);
					// The font properties are read back from the engine's single TextStyle. The
					// fallbacks "Verdana", 13 and Normal are the same ones used when TextStyle is
					// written.
					this.SetCurrentValue(XamIcon.FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
					this.SetCurrentValue(XamIcon.FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13));
					this.SetCurrentValue(XamIcon.FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
					this.SetCurrentValue(XamIcon.FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
					this.SetCurrentValue(XamIcon.ViewBoxHeightProperty, this.Implementation.ViewBoxHeight);
					this.SetCurrentValue(XamIcon.ViewBoxLeftProperty, this.Implementation.ViewBoxLeft);
					this.SetCurrentValue(XamIcon.ViewBoxTopProperty, this.Implementation.ViewBoxTop);
					this.SetCurrentValue(XamIcon.ViewBoxWidthProperty, this.Implementation.ViewBoxWidth);

			}
			else
			{
				 // Sync the Wpf PropertyValue if this wasn't the result of a change made by the inner object (as tracked by _innerPropertyBeingSet)
				switch (propertyName)
				{
					case "ActualFill":
					// These are written with the read-only keys, like in the refresh-all branch.
					this.SetValue(XamIcon.ActualFillPropertyKey, this.Implementation.ActualFill);
					break;
					case "ActualStroke":
					this.SetValue(XamIcon.ActualStrokePropertyKey, this.Implementation.ActualStroke);
					break;
					case "ActualStrokeWidth":
					this.SetValue(XamIcon.ActualStrokeWidthPropertyKey, this.Implementation.ActualStrokeWidth);
					break;
					case "ActualTextColor":
					this.SetValue(XamIcon.ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
					break;
					case "ActualViewBoxHeight":
					this.SetValue(XamIcon.ActualViewBoxHeightPropertyKey, this.Implementation.ActualViewBoxHeight);
					break;
					case "ActualViewBoxLeft":
					this.SetValue(XamIcon.ActualViewBoxLeftPropertyKey, this.Implementation.ActualViewBoxLeft);
					break;
					case "ActualViewBoxTop":
					this.SetValue(XamIcon.ActualViewBoxTopPropertyKey, this.Implementation.ActualViewBoxTop);
					break;
					case "ActualViewBoxWidth":
					this.SetValue(XamIcon.ActualViewBoxWidthPropertyKey, this.Implementation.ActualViewBoxWidth);
					break;
					case "BaseTheme":
					this.SetCurrentValue(XamIcon.BaseThemeProperty, this.Implementation.BaseTheme);
					break;
					case "DataURL":
					this.SetCurrentValue(XamIcon.DataURLProperty, this.Implementation.DataURL);
					break;
					case "Fill":
					this.SetCurrentValue(XamIcon.FillProperty, this.Implementation.Fill);
					break;
					case "FillColors":
					this.SetCurrentValue(XamIcon.FillColorsProperty, this.Implementation.FillColors);
					break;
					case "HoverFill":
					this.SetCurrentValue(XamIcon.HoverFillProperty, this.Implementation.HoverFill);
					break;
					case "HoverStroke":
					this.SetCurrentValue(XamIcon.HoverStrokeProperty, this.Implementation.HoverStroke);
					break;
					case "HoverStrokeThickness":
					this.SetCurrentValue(XamIcon.HoverStrokeThicknessProperty, this.Implementation.HoverStrokeThickness);
					break;
					case "HoverTextColor":
					this.SetCurrentValue(XamIcon.HoverTextColorProperty, this.Implementation.HoverTextColor);
					break;
					case "IsDisabled":
					this.SetCurrentValue(XamIcon.IsDisabledProperty, this.Implementation.IsDisabled);
					break;
					case "IsHover":
					this.SetCurrentValue(XamIcon.IsHoverProperty, this.Implementation.IsHover);
					break;
					case "Opacity":
					this.SetCurrentValue(XamIcon.OpacityProperty, this.Implementation.Opacity);
					break;
					case "PrimaryFillColor":
					this.SetCurrentValue(XamIcon.PrimaryFillColorProperty, this.Implementation.PrimaryFillColor);
					break;
					case "PrimaryStrokeColor":
					this.SetCurrentValue(XamIcon.PrimaryStrokeColorProperty, this.Implementation.PrimaryStrokeColor);
					break;
					case "SecondaryFillColor":
					this.SetCurrentValue(XamIcon.SecondaryFillColorProperty, this.Implementation.SecondaryFillColor);
					break;
					case "SecondaryStrokeColor":
					this.SetCurrentValue(XamIcon.SecondaryStrokeColorProperty, this.Implementation.SecondaryStrokeColor);
					break;
					case "Source":
					this.SetCurrentValue(XamIcon.SourceProperty, this.Implementation.Source);
					break;
					case "Stroke":
					this.SetCurrentValue(XamIcon.StrokeProperty, this.Implementation.Stroke);
					break;
					case "StrokeColors":
					this.SetCurrentValue(XamIcon.StrokeColorsProperty, this.Implementation.StrokeColors);
					break;
					case "StrokeWidth":
					this.SetCurrentValue(XamIcon.StrokeWidthProperty, this.Implementation.StrokeWidth);
					break;
					case "SVG":
					this.SetCurrentValue(XamIcon.SVGProperty, this.Implementation.SVG);
					break;
					case "SVGPath":
					this.SetCurrentValue(XamIcon.SVGPathProperty, this.Implementation.SVGPath);
					break;
					case "SVGPaths":
					this.SetCurrentValue(XamIcon.SVGPathsProperty, this.Implementation.SVGPaths);
					break;
					case "TextColor":
					this.SetCurrentValue(XamIcon.TextColorProperty, this.Implementation.TextColor);
					break;
					// One TextStyle change updates all four font dependency properties, because
					// the engine keeps them together.
					case "TextStyle":
						this.SetCurrentValue(XamIcon.FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
						this.SetCurrentValue(XamIcon.FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13));
						this.SetCurrentValue(XamIcon.FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
						this.SetCurrentValue(XamIcon.FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
					break;
					case "ViewBoxHeight":
					this.SetCurrentValue(XamIcon.ViewBoxHeightProperty, this.Implementation.ViewBoxHeight);
					break;
					case "ViewBoxLeft":
					this.SetCurrentValue(XamIcon.ViewBoxLeftProperty, this.Implementation.ViewBoxLeft);
					break;
					case "ViewBoxTop":
					this.SetCurrentValue(XamIcon.ViewBoxTopProperty, this.Implementation.ViewBoxTop);
					break;
					case "ViewBoxWidth":
					this.SetCurrentValue(XamIcon.ViewBoxWidthProperty, this.Implementation.ViewBoxWidth);
					break;
				}
			}

			// An empty name tells listeners that all properties changed, following the
			// INotifyPropertyChanged convention.
			if (string.IsNullOrEmpty(propertyName))
			{
				// Raises the event for all properties.
				this.OnPropertyChanged("");
				return;
			}

			// A change of the text style is reported as changes of the individual font properties.
			switch ( propertyName )
			{
				// Listeners bound to FontFamily, FontSize, FontWeight or FontStyle would never see
				// "TextStyle", so one event is raised for each font property.
				case "TextStyle":
					this.OnPropertyChanged("FontFamily");
					this.OnPropertyChanged("FontSize");
					this.OnPropertyChanged("FontWeight");
					this.OnPropertyChanged("FontStyle");
					break;
				case "ActualFill":
				case "ActualStroke":
				case "ActualStrokeWidth":
				case "ActualTextColor":
				case "ActualViewBoxHeight":
				case "ActualViewBoxLeft":
				case "ActualViewBoxTop":
				case "ActualViewBoxWidth":
				case "BaseTheme":
				case "DataURL":
				case "Fill":
				case "FillColors":
				case "HoverFill":
				case "HoverStroke":
				case "HoverStrokeThickness":
				case "HoverTextColor":
				case "IsDisabled":
				case "IsHover":
				case "Opacity":
				case "PrimaryFillColor":
				case "PrimaryStrokeColor":
				case "SecondaryFillColor":
				case "SecondaryStrokeColor":
				case "Source":
				case "Stroke":
				case "StrokeColors":
				case "StrokeWidth":
				case "SVG":
				case "SVGPath":
				case "SVGPaths":
				case "TextColor":
				case "ViewBoxHeight":
				case "ViewBoxLeft":
				case "ViewBoxTop":
				case "ViewBoxWidth":
					// Raise the event.
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
		#endregion OnImplementation_PropertyChanged


		#region ProvideContainer

		/// <summary>
		/// Hands a different container to the engine. This bypasses _contentGrid, which
		/// OnApplyTemplate still places in PART_CONTENT.
		/// </summary>
		public void ProvideContainer(object container)
		{
			this.Implementation.ProvideContainer(container);
		}
		#endregion ProvideContainer

		#endregion Protected/Internal Methods

		#region Private Members

		/// <summary>
		/// Set only in the constructor and never replaced, so Implementation is the same object for
		/// the control's whole lifetime.
		/// </summary>
		internal readonly Infragistics.Controls.Inputs.Implementation.Icon _implementation;

		/// <summary>
		/// This is the engine's drawing container, created in OnCreateImplementation and placed
		/// into PART_CONTENT by OnApplyTemplate.
		/// </summary>
		private Grid _contentGrid;

		#endregion Private Members
		/// <summary>
		/// Null when no SetInnerProperty call is running. Otherwise it holds the engine's name for
		/// the property being pushed, and notifications for that name are ignored.
		/// </summary>
		protected string _innerPropertyBeingSet;
		/// <summary>
		/// This backing field is used by the explicit add and remove accessors of PropertyChanged.
		/// </summary>
		private PropertyChangedEventHandler _propertyChanged;

		#region INotifyPropertyChanged Members

		/// <summary>
		/// Raises the specified <see cref="PropertyChanged"/> event
		/// </summary>
		/// <param name="propertyName">The name of the property that changed</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// The handler is copied to a local first, so a listener removed between the null test
			// and the call cannot cause a NullReferenceException.
			PropertyChangedEventHandler handler = _propertyChanged;
			if (handler != null)
				handler(this, new PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Occurs when a property of this object has changed value
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged
		{
			// A custom accessor pair over _propertyChanged, so OnPropertyChanged can read the
			// delegate directly.
			add { _propertyChanged += value; }
			remove { _propertyChanged -= value; }
		}
		#endregion // INotifyPropertyChanged Members
	}
}
