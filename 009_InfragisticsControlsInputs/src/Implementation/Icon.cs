/*
 * Models an icon widget: it holds the caller's appearance and content settings, resolves them into
 * "Actual" values, and pushes the results to an IIconView that owns the native visuals. Every
 * property setter stores the new value and, only when it differs from the old one, raises
 * PropertyChanged and then runs PropertyUpdatedOverride, which decides what to recompute. Color
 * and hover inputs go to UpdateIconTheme, which writes the Actual brushes. Their change
 * notifications, and content changes, go to UpdateIcon, which repaints through the view. ViewBox
 * inputs resolve into ActualViewBox values and then View.UpdateViewbox. The view is created in the
 * constructor, and nearly every handler dereferences it.
 */
using System;
using System.Windows.Media;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Linq;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Inputs;
using Infragistics;
using Infragistics.Controls.Theming.Implementation;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// A static graphical element that you can customize to your needs.
	/// </summary>
	[WpfWidget("XamIcon")]
	[UwpWidget("XamIcon")]
	[Widget("Icon")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper]
	[MainWidget("Icon")]
	[TSWidget("XIcon")]
	[TSClientName("XIcon", AllowObfuscation = true)]
    [JsonAPIWidget("Icon")]
	[BlazorIgnore]
	internal class Icon : IWidgetInternalObject, INotifyPropertyChanged, IIcon
	{

	#region IWidgetInternalObject
		/// <summary>
		/// Platform wrapper for this model; it stays null until it is assigned through
		/// ExternalObject.
		/// </summary>
		internal XamIcon _ExternalObject;
		internal XamIcon ExternalObject
		{
			get { return _ExternalObject;}
			set { _ExternalObject = value; }
		}
		/// <summary>
		/// Builds a new XamIcon around this model and runs its property-changed handler once, with
		/// an empty name, before handing it back.
		/// </summary>
		internal virtual XamIcon CreateExternalObject()
		{
			
			XamIcon result = new XamIcon(this);
			result.OnImplementation_PropertyChanged( String.Empty );
			return result;
		}
		object IWidgetInternalObject.ExternalObject
		{
			get
			{ 
				// Returns the wrapper already assigned, or builds one through CreateExternalObject
				// when none has been assigned.
				return ExternalObject ?? CreateExternalObject(); 
			}
		}
	#endregion IWidgetInternalObject

		/// <summary>
		/// Shared fallbacks for every instance. A null brush or a NaN width means "unset" in the
		/// fallback chains of UpdateIconTheme. Instance fields copy these values when an icon is
		/// constructed, so changing a default later only affects those fields for icons created
		/// afterwards, although UpdateIconTheme also reads the defaults directly each time it runs.
		/// </summary>
		internal static System.Windows.Media.Brush DefaultFill = null;
		internal static System.Windows.Media.Brush DefaultTextColor = null;
		internal static System.Windows.Media.Brush DefaultStroke = null;
		internal static System.Windows.Media.Brush DefaultHoverFill = null;
		internal static System.Windows.Media.Brush DefaultHoverStroke = null;
		internal static System.Windows.Media.Brush DefaultHoverTextColor = null;
		/// <summary>
		/// NaN widths are never pushed to path or icon visuals in the SVGPaths branch or the
		/// general branch of UpdateIcon, because both test for NaN first.
		/// </summary>
		internal static double DefaultStrokeWidth = Double.NaN;
		internal static double DefaultHoverStrokeWidth = Double.NaN;


		#region Members
		/// <summary>
		/// Each name constant is used both as the PropertyChanged name and as a case label in
		/// PropertyUpdatedOverride, so renaming one changes what the dispatch reacts to.
		/// </summary>
		internal const string BaseThemePropertyName = "BaseTheme";
		private BaseControlTheme _baseTheme;

		/// <summary>
		/// The Actual* brush and width fields hold resolved values. Only UpdateIconTheme writes
		/// them through their private setters, and each change triggers UpdateIcon.
		/// </summary>
		internal const string ActualFillPropertyName = "ActualFill";
		private System.Windows.Media.Brush _actualFill = DefaultFill;

		internal const string ActualStrokePropertyName = "ActualStroke";
		private System.Windows.Media.Brush _actualStroke = DefaultStroke;

		internal const string ActualTextColorPropertyName = "ActualTextColor";
		private System.Windows.Media.Brush _actualTextColor = DefaultTextColor;

		internal const string ActualStrokeWidthPropertyName = "ActualStrokeWidth";
		private double _actualStrokeWidth = DefaultStrokeWidth;

		internal const string FillPropertyName = "Fill";
		private System.Windows.Media.Brush _fill = DefaultFill;

		internal const string StrokePropertyName = "Stroke";
		private System.Windows.Media.Brush _stroke = DefaultStroke;

		internal const string StrokeWidthPropertyName = "StrokeWidth";
		private double _strokeWidth = DefaultStrokeWidth;

		internal const string TextColorPropertyName = "TextColor";
		private System.Windows.Media.Brush _textColor = DefaultTextColor;

		internal const string HoverFillPropertyName = "HoverFill";
		private System.Windows.Media.Brush _hoverFill = DefaultHoverFill;

		internal const string HoverStrokePropertyName = "HoverStroke";
		private System.Windows.Media.Brush _hoverStroke = DefaultHoverStroke;

		internal const string HoverStrokeThicknessPropertyName = "HoverStrokeThickness";
		private double _hoverStrokeThickness = DefaultHoverStrokeWidth;

		internal const string HoverTextColorPropertyName = "HoverTextColor";
		/// <summary>
		/// Unlike the other hover fields, this one has no initializer, so it starts null regardless
		/// of DefaultHoverTextColor.
		/// </summary>
		private System.Windows.Media.Brush _hoverTextColor;

		internal const string FillColorsPropertyName = "FillColors";
		/// <summary>
		/// Index-based brush lists. UpdateIcon uses them per path for SVGPaths, and by numeric key
		/// for elements of parsed SVG markup.
		/// </summary>
		private BrushCollection _fillColors;

		internal const string StrokeColorsPropertyName = "StrokeColors";
		private BrushCollection _strokeColors;

		/// <summary>
		/// The primary and secondary colors are read only by the SVG-element coloring loops in
		/// UpdateIcon.
		/// </summary>
		internal const string PrimaryFillColorPropertyName = "PrimaryFillColor";
		private System.Windows.Media.Brush _primaryFillColor;

		internal const string PrimaryStrokeColorPropertyName = "PrimaryStrokeColor";
		private System.Windows.Media.Brush _primaryStrokeColor;

		internal const string SecondaryFillColorPropertyName = "SecondaryFillColor";
		private System.Windows.Media.Brush _secondaryFillColor;

		internal const string SecondaryStrokeColorPropertyName = "SecondaryStrokeColor";
		private System.Windows.Media.Brush _secondaryStrokeColor;

		/// <summary>
		/// Content sources. SVG, SVGPath and SVGPaths exclude one another, and setting DataURL,
		/// Source, DataTemplate or DataTemplateContext clears all three. See
		/// PropertyUpdatedOverride.
		/// </summary>
		internal const string SourcePropertyName = "Source";
		private object _source;

		internal const string DataURLPropertyName = "DataURL";
		private string _dataURL;

		internal const string SVGPathPropertyName = "SVGPath";
		private string _svgPath;

		internal const string SVGPropertyName = "SVG";
		private string _svg;

		internal const string SVGPathsPropertyName = "SVGPaths";
		private string[] _svgPaths;

		internal const string DataTemplatePropertyName = "DataTemplate";
		private System.Windows.DataTemplate _dataTemplate = null;

		internal const string DataTemplateContextPropertyName = "DataTemplateContext";
		private object _dataTemplateContext = null;

		internal const string TextStylePropertyName = "TextStyle";
		private FontInfo _textStyle;

		internal const string IsHoverPropertyName = "IsHover";
		private bool _isHover;

		internal const string IsDisabledPropertyName = "IsDisabled";
		private bool _isDisabled;

		internal const string OpacityPropertyName = "Opacity";
		private double _opacity = 1.0;

		/// <summary>
		/// A NaN user ViewBox value means unset. The Actual value falls back first to the viewbox
		/// taken from the icon's own SVG, and then to these defaults, which give a 0,0,24,24 box.
		/// </summary>
		private const double DefaultViewBoxLeft = 0.0;
		internal const string ActualViewBoxLeftPropertyName = "ActualViewBoxLeft";
		private double _actualViewBoxLeft = DefaultViewBoxLeft;

		internal const string ViewBoxLeftPropertyName = "ViewBoxLeft";
		private double _viewBoxLeft = Double.NaN;

		private const double DefaultViewBoxTop = 0.0;
		internal const string ActualViewBoxTopPropertyName = "ActualViewBoxTop";
		private double _actualViewBoxTop = DefaultViewBoxTop;

		internal const string ViewBoxTopPropertyName = "ViewBoxTop";
		private double _viewBoxTop = Double.NaN;

		private const double DefaultViewBoxWidth = 24.0;
		internal const string ActualViewBoxWidthPropertyName = "ActualViewBoxWidth";
		private double _actualViewBoxWidth = DefaultViewBoxWidth;

		internal const string ViewBoxWidthPropertyName = "ViewBoxWidth";
		private double _viewboxWidth = Double.NaN;

		private const double DefaultViewBoxHeight = 24.0;
		internal const string ActualViewBoxHeightPropertyName = "ActualViewBoxHeight";
		private double _actualViewBoxHeight = DefaultViewBoxHeight;

		internal const string ViewBoxHeightPropertyName = "ViewBoxHeight";
		private double _viewboxHeight = Double.NaN;

		internal const string WidthPropertyName = "Width";
		private double _width = Double.NaN;

		internal const string HeightPropertyName = "Height";
		private double _height = Double.NaN;

		/// <summary>
		/// The viewbox supplied through UpdateViewboxFromUserSVG, kept so that clearing a user
		/// ViewBox value can fall back to it. All four are NaN until that method runs.
		/// </summary>
		private double _originalUserViewBoxLeft = Double.NaN;
		private double _originalUserViewBoxTop = Double.NaN;
		private double _originalUserViewBoxWidth = Double.NaN;
		private double _originalUserViewBoxHeight = Double.NaN;
		#endregion

		/// <summary>
		/// Creates the view and links it to this model before calling OnInit, so the view can
		/// already reach the model during initialization. View must be set here because the
		/// property handlers, even for the first property assignment, call into it.
		/// </summary>
		public Icon() : base()

		{
			

			IconView obj = new IconView();
			obj.Model = this;
			this.View = obj;

			this.View.OnInit();
		}

		[DontObfuscate]
		protected internal IIconView View { get; set; }

		#region Events
		public event PropertyChangedEventHandler PropertyChanged;
		/// <summary>
		/// Listeners are notified before PropertyUpdatedOverride runs. A listener reacting to a
		/// Fill change therefore still sees the old ActualFill, which is recomputed only
		/// afterwards.
		/// </summary>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (this.PropertyChanged != null)
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));

			this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}


		/// <summary>
		/// Central reaction to every changed property, and the place where changes cascade. For
		/// example, setting Fill runs UpdateIconTheme, which may change up to four Actual values.
		/// Each of those re-enters here and calls UpdateIcon, so one Fill change can repaint up to
		/// four times. Names with no case here, such as BaseTheme, IsDisabled, TextStyle and the
		/// primary and secondary colors, raise the event but cause no repaint.
		/// </summary>
		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			switch(propertyName)
			{
				case FillPropertyName:
				case StrokePropertyName:
				case StrokeWidthPropertyName:
				case HoverFillPropertyName:
				case HoverStrokePropertyName:
				case HoverStrokeThicknessPropertyName:
				case TextColorPropertyName:
				case HoverTextColorPropertyName:
				// IsHover is grouped with the color inputs because it decides whether the hover
				// brushes or the normal ones become the Actual values.
				case IsHoverPropertyName:
					UpdateIconTheme();
					break;
				case FillColorsPropertyName:
				case StrokeColorsPropertyName:
				case ActualFillPropertyName:
				case ActualStrokePropertyName:
				case ActualStrokeWidthPropertyName:
				case ActualTextColorPropertyName:
					UpdateIcon();
					break;
				// The three SVG string sources exclude one another. Setting SVG, even to null,
				// clears SVGPath and SVGPaths through their fields, so no further change events or
				// dispatch happen for them.
				case SVGPropertyName:
					this._svgPath = null;
					this._svgPaths = null;

					UpdateIcon();
					break;
				case SVGPathPropertyName:
					this._svg = null;
					this._svgPaths = null;

					UpdateIcon();
					break;
				case SVGPathsPropertyName:
					this._svg = null;
					this._svgPath = null;

					UpdateIcon();
					break;
				// These sources clear all three SVG strings but not one another. UpdateIcon then
				// picks among the remaining values in its own priority order, with DataTemplate
				// first.
				case DataURLPropertyName:
                case SourcePropertyName:
				case DataTemplatePropertyName:
				case DataTemplateContextPropertyName:
					this._svg = null;
					this._svgPath = null;
					this._svgPaths = null;

					UpdateIcon();
					break;
				case OpacityPropertyName:
					UpdateIconOpacity();
					break;
				case ViewBoxLeftPropertyName:
					// The value resolves in the order user value, SVG's own value, default. For
					// example, with ViewBoxLeft NaN and an SVG left of 4, the result is 4; with
					// both NaN, it is 0. The view refreshes only if the Actual value really
					// changes, through the case below.
					ActualViewBoxLeft = !Double.IsNaN( ViewBoxLeft ) ? ViewBoxLeft : !Double.IsNaN( _originalUserViewBoxLeft ) ? _originalUserViewBoxLeft : DefaultViewBoxLeft;
					break;
				case ViewBoxTopPropertyName:
					ActualViewBoxTop = !Double.IsNaN( ViewBoxTop ) ? ViewBoxTop : !Double.IsNaN( _originalUserViewBoxTop ) ? _originalUserViewBoxTop : DefaultViewBoxTop;
					break;
				case ViewBoxWidthPropertyName:
					ActualViewBoxWidth = !Double.IsNaN( ViewBoxWidth ) ? ViewBoxWidth : !Double.IsNaN( _originalUserViewBoxWidth) ? _originalUserViewBoxWidth : DefaultViewBoxWidth;
					break;
				case ViewBoxHeightPropertyName:
					ActualViewBoxHeight = !Double.IsNaN( ViewBoxHeight ) ? ViewBoxHeight : !Double.IsNaN( _originalUserViewBoxHeight ) ? _originalUserViewBoxHeight : DefaultViewBoxHeight;
					break;
				case ActualViewBoxLeftPropertyName:
				case ActualViewBoxTopPropertyName:
				case ActualViewBoxWidthPropertyName:
				case ActualViewBoxHeightPropertyName:
                    // Any resolved viewbox edge change makes the view re-apply the whole box.
                    View.UpdateViewbox();
					break;
                case WidthPropertyName:
				case HeightPropertyName:
					this.View.UpdateSize();
					break;
			}
		}
		#endregion

		#region Methods
		/// <summary>
		/// Resolves the normal colors in the order user value, static default, Foreground of the
		/// wrapper control, and then lets non-null hover values replace them while IsHover is true.
		/// For example, with Fill null, DefaultFill null and Foreground black, ActualFill is black;
		/// hovering with HoverFill red gives red. Text color and stroke width have no Foreground
		/// step, so they may stay null or NaN.
		/// </summary>
		private void UpdateIconTheme()
		{
			System.Windows.Media.Brush fill = this.Fill != null ? this.Fill : Icon.DefaultFill;
			System.Windows.Media.Brush stroke = this.Stroke != null ? this.Stroke : Icon.DefaultStroke;
			double strokeWidth = !Double.IsNaN( StrokeWidth ) ? StrokeWidth : Icon.DefaultStrokeWidth;
			System.Windows.Media.Brush textColor = this.TextColor != null ? this.TextColor : Icon.DefaultTextColor;

			if( fill == null )
				fill = ( ( (IWidgetInternalObject)this ).ExternalObject as System.Windows.Controls.Control ).Foreground;
			if( stroke == null )
				stroke = ( ( (IWidgetInternalObject)this ).ExternalObject as System.Windows.Controls.Control ).Foreground;

			if( this.IsHover )
			{
				this.ActualFill = this.HoverFill != null ? this.HoverFill : fill;
				this.ActualStroke = this.HoverStroke != null ? this.HoverStroke : stroke;
				// A NaN HoverStrokeThickness keeps the normal stroke width while hovered.
				this.ActualStrokeWidth = !Double.IsNaN( HoverStrokeThickness ) ? HoverStrokeThickness : strokeWidth;
				this.ActualTextColor = this.HoverTextColor != null ? this.HoverTextColor : textColor;
			}
			else
			{
				this.ActualFill = fill;
				this.ActualStroke = stroke;
				this.ActualStrokeWidth = strokeWidth;
				this.ActualTextColor = textColor;
			}
		}

        /// <summary>
        /// True when an SVGPath is set and the view does not use a native path. In that mode
        /// UpdateIcon only recolors View.Path and does not reload any content.
        /// </summary>
        protected bool IsCanvas
        {
            get
            {
                return SVGPath != null && !this.View.UseNativePath;
            }
        }
		private void UpdateIconOpacity()
		{
			// Opacity goes straight to the native icon and does not trigger a content reload.
			NativeUI.SetOpacity( this.View.NativeIcon, this.Opacity );
		}
		private void ClearIcon()
		{
			this.View.Clear();
		}

		/// <summary>
		/// Repaints the icon in one of two modes. In canvas mode it only recolors the existing
		/// path. Otherwise it tells the view about any change of icon type first, then loads the
		/// content from the first source present, in the order DataTemplate, SVGPath, SVGPaths,
		/// SVG, DataURL, Source. After that it colors the loaded elements and the native icon.
		/// TextStyle and text color are applied at the end in both modes, except on the SVGPaths
		/// branch, which returns early.
		/// </summary>
		private void UpdateIcon()
		{
			var icon = this.View.NativeIcon;

            if (this.IsCanvas)
            {
                var path = this.View.Path;

                NativeUI.SetFill(path, ActualFill);
                NativeUI.SetStroke(path, ActualStroke);
                // This branch sets the stroke width even when it is NaN, whereas the other
                // branches skip NaN.
                NativeUI.SetStrokeWidth(path, ActualStrokeWidth);
            }
            else
            {
                var newIconType = EvaluateIconType();
                // The view is notified only when the type differs from the last one recorded in
                // IconType. EvaluateIconType does not look at DataTemplate, so a template icon
                // keeps the type of any other source that is still set.
                if (newIconType != IconType)
                {
					IconType = newIconType;
					this.View.NotifyIconTypeChanged();
				}

				bool colorSVGElements = false;

				if( this.DataTemplate != null )
				{
					this.View.UpdateDataTemplate( this.DataTemplate, this.DataTemplateContext );
				}
				else if( SVGPath != null )
				{
					// An SVGPath whose text begins with "<svg", after leading spaces, tabs or line
					// breaks, is loaded as full markup through UpdateSVG and gets the element
					// coloring below. Any other text is treated as path data.
					if( SVGPath.TrimStart( new char[] { ' ', '\n', '\r', '\t' } ).StartsWith( "<svg" ) )
					{
						this.View.UpdateSVG( SVGPath );
						colorSVGElements = true;
					}
					else
					{
						this.View.UpdateSVGPath( SVGPath );
					}
				}
				else if( this.SVGPaths != null )
				{
					// Each path receives the Actual fill, stroke, width and text color. FillColors
					// and StrokeColors then override per index, but only when their Count equals
					// the number of paths exactly. For example, with three paths and two
					// FillColors, all three keep ActualFill.
					this.View.UpdateSVGPaths( SVGPaths );

					var paths = this.View.Paths;
					if( paths != null && paths.Length > 0 )
					{
						// The NativeUI methods are bound once to delegates and reused for every
						// path in the loop.
						Action<object,System.Windows.Media.Brush> setFill = NativeUI.SetFill;
						Action<object,System.Windows.Media.Brush> setStroke = NativeUI.SetStroke;
						for( int i = 0; i < paths.Length; i++ )
						{
							if( ActualFill != null )
								setFill( paths[i], ActualFill );
							if( ActualStroke != null )
								setStroke( paths[i], ActualStroke );

							if( !Double.IsNaN( ActualStrokeWidth ) )
								NativeUI.SetStrokeWidth( paths[i], ActualStrokeWidth );

							if( ActualTextColor != null )
							{
								NativeUI.SetColor( paths[i], ActualTextColor );
							}

							if( this.FillColors != null && this.FillColors.Count == paths.Length )
								setFill( paths[i], this.FillColors[i] );
							if( this.StrokeColors != null && this.StrokeColors.Count == paths.Length )
								setStroke( paths[i], this.StrokeColors[i] );
						}
					}
					// The early return below skips the shared tail of this method, so the text
					// style is applied here. The native-icon fill and stroke, and the final text
					// color on the native icon, are not applied for SVGPaths.
					if( this.TextStyle != null )
						this.View.UpdateTextStyle( TextStyle );
					return;
				}
				else if( SVG != null )
				{
					this.View.UpdateSVG( SVG );
					colorSVGElements = true;
				}
				else if( this.DataURL != null )
				{
					this.View.UpdateDataURL( this.DataURL );
				}
				else if( this.Source != null )
				{
					this.View.UpdateSource( this.Source );
				}
				
				// After markup is loaded, the view exposes lists of pairs of a presentation node
				// and its native element. Each element's brush comes from node.Fill or node.Stroke
				// via GetBrush, given the matching color property of this model.
				if( colorSVGElements )
				{
					for( int i = 0; i < this.View.PrimaryFillElements.Count; i++ )
					{
						var node = (SVGPresentationNode)this.View.PrimaryFillElements[i].Item1;
						NativeUI.SetFill( this.View.PrimaryFillElements[i].Item2, node.Fill.GetBrush( this.PrimaryFillColor ) );
					}
					for( int i = 0; i < this.View.PrimaryStrokeElements.Count; i++ )
					{
						var node = (SVGPresentationNode)this.View.PrimaryStrokeElements[i].Item1;
						NativeUI.SetStroke( this.View.PrimaryStrokeElements[i].Item2, node.Stroke.GetBrush( this.PrimaryStrokeColor ) );
					}
					for( int i = 0; i < this.View.SecondaryFillElements.Count; i++ )
					{
						var node = (SVGPresentationNode)this.View.SecondaryFillElements[i].Item1;
						NativeUI.SetFill( this.View.SecondaryFillElements[i].Item2, node.Fill.GetBrush( this.SecondaryFillColor ) );
					}
					for( int i = 0; i < this.View.SecondaryStrokeElements.Count; i++ )
					{
						var node = (SVGPresentationNode)this.View.SecondaryStrokeElements[i].Item1;
						NativeUI.SetStroke( this.View.SecondaryStrokeElements[i].Item2, node.Stroke.GetBrush( this.SecondaryStrokeColor ) );
					}
					// Keys are split on '-', and their last segment is parsed as an integer index
					// into FillColors. For example, a key ending in "-2" uses FillColors[2], but
					// only when FillColors has more than 2 entries. A last segment that is not an
					// integer makes Int32.Parse throw a FormatException.
					for( int i = 0; i < this.View.BrushFillElements.KeyList.Count; i++ )
					{
						var split = this.View.BrushFillElements.KeyList[i].Split( '-' );
						int key = Int32.Parse( split[split.Length - 1] );
						if( this.FillColors != null && key < this.FillColors.Count )
							for( int j = 0; j < this.View.BrushFillElements.ValueList[i].Count; j++ )
							{
								var node = (SVGPresentationNode)this.View.BrushFillElements.ValueList[i][j].Item1;
								NativeUI.SetFill( this.View.BrushFillElements.ValueList[i][j].Item2, node.Fill.GetBrush( this.FillColors[key] ) );
							}
					}
					// Same key-to-index rule as the fill loop, applied to StrokeColors.
					for( int i = 0; i < this.View.BrushStrokeElements.KeyList.Count; i++ )
					{
						var split = this.View.BrushStrokeElements.KeyList[i].Split( '-' );
						int key = Int32.Parse( split[split.Length - 1] );
						if( this.StrokeColors != null && key < this.StrokeColors.Count )
							for( int j = 0; j < this.View.BrushStrokeElements.ValueList[i].Count; j++ )
							{
								var node = (SVGPresentationNode)this.View.BrushStrokeElements.ValueList[i][j].Item1;
								NativeUI.SetStroke( this.View.BrushStrokeElements.ValueList[i][j].Item2, node.Stroke.GetBrush( this.StrokeColors[key] ) );
							}
					}
					
					// These elements follow the resolved Actual fill and stroke, so hover and
					// theme changes reach them.
					for( int i = 0; i < this.View.IconElements.Count; i++ )
					{
						var node = (SVGPresentationNode)this.View.IconElements[i].Item1;
						NativeUI.SetFill( this.View.IconElements[i].Item2, node.Fill.GetBrush( this.ActualFill ) );
						NativeUI.SetStroke( this.View.IconElements[i].Item2, node.Stroke.GetBrush( this.ActualStroke ) );
					}
				}

				// Reads the native icon again after loading the content, rather than reusing the
				// reference taken at the top of the method.
				icon = this.View.NativeIcon;

				// Null brushes and NaN widths are skipped, so nothing is set on the icon for them.
				if( ActualFill != null )
					NativeUI.SetFill( icon,  ActualFill);
				if( ActualStroke != null )
					NativeUI.SetStroke( icon, ActualStroke );

				if( !Double.IsNaN( ActualStrokeWidth ) )
					NativeUI.SetStrokeWidth( icon, ActualStrokeWidth );
			}

			// Applied in both canvas mode and the non-canvas mode, after any content has been
			// loaded.
			if( this.TextStyle != null )
				this.View.UpdateTextStyle( TextStyle );

			if( ActualTextColor != null )
			{
				NativeUI.SetColor( this.View.NativeIcon, ActualTextColor );
			}
		}

		/// <summary>
		/// The icon type last reported to the view, used by UpdateIcon to detect changes.
		/// </summary>
		internal IconViewType IconType { get; set; }

		/// <summary>
		/// Picks the type in the order SVGPath, SVGPaths, SVG, DataURL, Source. An empty SVGPaths
		/// array counts as absent, so an icon with only new string[0] set gets None.
		/// </summary>
		private IconViewType EvaluateIconType()
		{
			IconViewType iconViewType = IconViewType.None;
			if( this.SVGPath != null )
			{
				iconViewType = IconViewType.SVGPath;
			}
			else if( this.SVGPaths != null && SVGPaths.Length > 0 )
			{
				iconViewType = IconViewType.SVGPaths;
			}
			else if( this.SVG != null )
			{
				iconViewType = IconViewType.SVG;
			}
			else if( this.DataURL != null )
			{
				iconViewType = IconViewType.DataURL;
			}
			else if( this.Source != null )
			{
				iconViewType = IconViewType.Source;
			}
			return iconViewType;
		}
		#endregion
		#region Properties

		/// <summary>
		/// A change raises PropertyChanged only. PropertyUpdatedOverride has no case for it, so
		/// nothing is repainted here.
		/// </summary>
		public BaseControlTheme BaseTheme
		{
			get
			{
				return this._baseTheme;
			}
			set
			{
				var oldValue = this._baseTheme;
				this._baseTheme = value;

				if (oldValue != this._baseTheme)
					this.OnPropertyChanged(Icon.BaseThemePropertyName, oldValue, value);
			}
		}


		/// <summary>
		/// Gets the value of the current fill of the icon.
		/// </summary>
		public System.Windows.Media.Brush ActualFill
		{
			get
			{
				return this._actualFill;
			}
			// Written only by UpdateIconTheme. A change reaches PropertyUpdatedOverride, which
			// calls UpdateIcon.
			private set
			{
				var oldValue = this._actualFill;
				this._actualFill = value;

				if (oldValue != this._actualFill)
					this.OnPropertyChanged(Icon.ActualFillPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets the value of the current stroke of the icon.
		/// </summary>
		public System.Windows.Media.Brush ActualStroke
		{
			get
			{
				return this._actualStroke;
			}
			private set
			{
				var oldValue = this._actualStroke;
				this._actualStroke = value;

				if (oldValue != this._actualStroke)
					this.OnPropertyChanged(Icon.ActualStrokePropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets the value of the current text color of the icon.
		/// </summary>
		public System.Windows.Media.Brush ActualTextColor
		{
			get
			{
				return this._actualTextColor;
			}
			private set
			{
				var oldValue = this._actualTextColor;
				this._actualTextColor = value;

				if (oldValue != this._actualTextColor)
					this.OnPropertyChanged(Icon.ActualTextColorPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets the actual value of the SVG stroke thickness.
		/// </summary>
		public double ActualStrokeWidth
		{
			get
			{
				return this._actualStrokeWidth;
			}
			// Comparing doubles with != treats NaN as unequal to itself. Writing NaN over NaN
			// therefore still raises a change and calls UpdateIcon.
			private set
			{
				var oldValue = this._actualStrokeWidth;
				this._actualStrokeWidth = value;

				if (oldValue != this._actualStrokeWidth)
					this.OnPropertyChanged(Icon.ActualStrokeWidthPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the SVG fill of the icon.
		/// </summary>
		public System.Windows.Media.Brush Fill
		{
			get
			{
				return this._fill;
			}
			set
			{
				var oldValue = this._fill;
				this._fill = value;

				if (oldValue != this._fill)
					this.OnPropertyChanged(Icon.FillPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the SVG stroke of the icon.
		/// </summary>
		public System.Windows.Media.Brush Stroke
		{
			get
			{
				return this._stroke;
			}
			set
			{
				var oldValue = this._stroke;
				this._stroke = value;

				if (oldValue != this._stroke)
					this.OnPropertyChanged(Icon.StrokePropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the SVG stroke thickness. 
		/// </summary>
		public double StrokeWidth
		{
			get
			{
				return this._strokeWidth;
			}
			// Because of the NaN comparison, setting NaN while the value is already NaN still
			// raises a change and re-runs UpdateIconTheme.
			set
			{
				var oldValue = this._strokeWidth;
				this._strokeWidth = value;

				if (oldValue != this._strokeWidth)
					this.OnPropertyChanged(Icon.StrokeWidthPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the text color of the icon.
		/// </summary>
		public System.Windows.Media.Brush TextColor
		{
			get
			{
				return this._textColor;
			}
			set
			{
				var oldValue = this._textColor;
				this._textColor = value;

				if (oldValue != this._textColor)
					this.OnPropertyChanged(Icon.TextColorPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the SVG fill of the icon when hovered.
		/// </summary>
		public System.Windows.Media.Brush HoverFill
		{
			get
			{
				return this._hoverFill;
			}
			set
			{
				var oldValue = this._hoverFill;
				this._hoverFill = value;

				if (oldValue != this._hoverFill)
					this.OnPropertyChanged(Icon.HoverFillPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the SVG stroke of the icon when hovered.
		/// </summary>
		public System.Windows.Media.Brush HoverStroke
		{
			get
			{
				return this._hoverStroke;
			}
			set
			{
				var oldValue = this._hoverStroke;
				this._hoverStroke = value;

				if (oldValue != this._hoverStroke)
					this.OnPropertyChanged(Icon.HoverStrokePropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the SVG stroke thickness when hovered. 
		/// </summary>
		public double HoverStrokeThickness
		{
			get
			{
				return this._hoverStrokeThickness;
			}
			set
			{
				var oldValue = this._hoverStrokeThickness;
				this._hoverStrokeThickness = value;

				if (oldValue != this._hoverStrokeThickness)
					this.OnPropertyChanged(Icon.HoverStrokeThicknessPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the text color of the icon when hovered.
		/// </summary>
		public System.Windows.Media.Brush HoverTextColor
		{
			get
			{
				return this._hoverTextColor;
			}
			set
			{
				var oldValue = this._hoverTextColor;
				this._hoverTextColor = value;

				if (oldValue != this._hoverTextColor)
					this.OnPropertyChanged(Icon.HoverTextColorPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the fill color of each path in the SVG icon.
		/// </summary>
		public BrushCollection FillColors
		{
			get
			{
				return this._fillColors;
			}
			// Only assigning a different collection instance triggers UpdateIcon from here.
			// Nothing in this class reacts to edits made inside the current collection.
			set
			{
				var oldValue = this._fillColors;
				this._fillColors = value;

				if (oldValue != this._fillColors)
					this.OnPropertyChanged(Icon.FillColorsPropertyName, oldValue, this._fillColors);
			}
		}

		/// <summary>
		/// Gets or sets the stroke color of each path in the SVG icon.
		/// </summary>
		public BrushCollection StrokeColors
		{
			get
			{
				return this._strokeColors;
			}
			set
			{
				var oldValue = this._strokeColors;
				this._strokeColors = value;

				if (oldValue != this._strokeColors)
					this.OnPropertyChanged(Icon.StrokeColorsPropertyName, oldValue, this._strokeColors);
			}
		}

		/// <summary>
		/// Gets or sets the primary fill color when colors are assigned to separated svg elements.
		/// </summary>
		public System.Windows.Media.Brush PrimaryFillColor
		{
			get
			{
				return this._primaryFillColor;
			}
			// Read only when SVG markup elements are colored in UpdateIcon. With no dispatch case,
			// a new value shows up at the next UpdateIcon call.
			set
			{
				var oldValue = this._primaryFillColor;
				this._primaryFillColor = value;

				if (oldValue != this._primaryFillColor)
					this.OnPropertyChanged(Icon.PrimaryFillColorPropertyName, oldValue, this._primaryFillColor);
			}
		}

		/// <summary>
		/// Gets or sets the primary stroke color when colors are assigned to separated svg elements.
		/// </summary>
		public System.Windows.Media.Brush PrimaryStrokeColor
		{
			get
			{
				return this._primaryStrokeColor;
			}
			set
			{
				var oldValue = this._primaryStrokeColor;
				this._primaryStrokeColor = value;

				if (oldValue != this._primaryStrokeColor)
					this.OnPropertyChanged(Icon.PrimaryStrokeColorPropertyName, oldValue, this._primaryStrokeColor);
			}
		}

		/// <summary>
		/// Gets or sets the secondary fill color when colors are assigned to separated svg elements.
		/// </summary>
		public System.Windows.Media.Brush SecondaryFillColor
		{
			get
			{
				return this._secondaryFillColor;
			}
			set
			{
				var oldValue = this._secondaryFillColor;
				this._secondaryFillColor = value;

				if (oldValue != this._secondaryFillColor)
					this.OnPropertyChanged(Icon.SecondaryFillColorPropertyName, oldValue, this._secondaryFillColor);
			}
		}

		/// <summary>
		/// Gets or sets the secondary stroke color when colors are assigned to separated svg elements.
		/// </summary>
		public System.Windows.Media.Brush SecondaryStrokeColor
		{
			get
			{
				return this._secondaryStrokeColor;
			}
			set
			{
				var oldValue = this._secondaryStrokeColor;
				this._secondaryStrokeColor = value;

				if (oldValue != this._secondaryStrokeColor)
					this.OnPropertyChanged(Icon.SecondaryStrokeColorPropertyName, oldValue, this._secondaryStrokeColor);
			}
		}

		/// <summary>
		/// Gets or sets the source for an image icon.
		/// </summary>
		public object Source
		{
			get
			{
				return this._source;
			}
			// Any change, including to null, clears SVG, SVGPath and SVGPaths before UpdateIcon
			// runs.
			set
			{
				var oldValue = this._source;
				this._source = value;

				if (oldValue != this._source)
					this.OnPropertyChanged(Icon.SourcePropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the data URL for an image icon.
		/// </summary>
		public string DataURL
		{
			get
			{
				return this._dataURL;
			}
			set
			{
				var oldValue = this._dataURL;
				this._dataURL = value;

				if (oldValue != this._dataURL)
					this.OnPropertyChanged(Icon.DataURLPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the data for an SVG path icon.
		/// </summary>

		[ClientName("svgPath")]
		public string SVGPath
		{
			get
			{
				return this._svgPath;
			}
			// Any change, including to null, clears SVG and SVGPaths. Clearing SVGPath therefore
			// also removes those sources.
			set
			{
				var oldValue = this._svgPath;
				this._svgPath = value;

				if (oldValue != this._svgPath)
					this.OnPropertyChanged(Icon.SVGPathPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the markup for an SVG icon.
		/// </summary>
		[ClientName("svg")]
		public string SVG
		{
			get
			{
				return this._svg;
			}
			// Any change clears SVGPath and SVGPaths, so markup set here replaces any path
			// content.
			set
			{
				var oldValue = this._svg;
				this._svg = value;

				if (oldValue != this._svg)
					this.OnPropertyChanged(Icon.SVGPropertyName, oldValue, this._svg);
			}
		}

		/// <summary>
		/// Gets or sets the paths for a multi-path icon. The paths are colored sequentially.
		/// </summary>
		public string[] SVGPaths
		{
			get
			{
				return this._svgPaths;
			}
			// The array is compared by reference. Editing its elements in place raises nothing,
			// and only assigning a new array triggers the update.
			set
			{
				var oldValue = this._svgPaths;
				this._svgPaths = value;

				if (oldValue != this._svgPaths)
					this.OnPropertyChanged(Icon.SVGPathsPropertyName, oldValue, this._svgPaths);
			}
		}

		/// <summary>
		/// Gets or sets the custom data template for the icon.
		/// </summary>
		[SuppressWidgetMember]
		public System.Windows.DataTemplate DataTemplate
		{
			get
			{
				return this._dataTemplate;
			}
			// Takes precedence over every other source in UpdateIcon as long as it is non-null.
			set
			{
				var oldValue = this._dataTemplate;
				this._dataTemplate = value;

				if (oldValue != this._dataTemplate)
					this.OnPropertyChanged(Icon.DataTemplatePropertyName, oldValue, this._dataTemplate);
			}
		}

		/// <summary>
		/// Gets or sets the context in which to apply the data template.
		/// </summary>
		[SuppressWidgetMember]
		public object DataTemplateContext
		{
			get
			{
				return this._dataTemplateContext;
			}
			set
			{
				object oldValue = this._dataTemplateContext;
				this._dataTemplateContext = value;

				if (oldValue != this._dataTemplateContext)
					this.OnPropertyChanged(Icon.DataTemplateContextPropertyName, oldValue, this._dataTemplateContext);
			}
		}
		/// <summary>
		/// Hover is driven by these two calls. A repeated enter, or a repeated leave, changes
		/// nothing and raises no event.
		/// </summary>
		internal void OnMouseEnter()
		{
			this.IsHover = true;
		}

		internal void OnMouseLeave()
		{
			this.IsHover = false;
		}
		/// <summary>
		/// Gets or sets the text style of the icon.
		/// </summary>
		[WidgetFontProperty("", "text", "Verdana", 13.0, false, false)]
		public FontInfo TextStyle
		{
			get
			{
				return this._textStyle;
			}
			set
			{
				var oldValue = this._textStyle;
				this._textStyle = value;

				if (oldValue != this._textStyle)
					this.OnPropertyChanged(Icon.TextStylePropertyName, oldValue, value);
			}
		}

		public bool IsHover
		{
			get
			{
				return this._isHover;
			}
			set
			{
				var oldValue = this._isHover;
				this._isHover = value;

				if (oldValue != this._isHover)
					this.OnPropertyChanged(Icon.IsHoverPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets a value that indicates whether the icon is disabled.
		/// </summary>
		[TSClientName("disabled")]
		[JSClientName("disabled")]
		public bool IsDisabled
		{
			get
			{
				return this._isDisabled;
			}
			// No visual update is tied to this value. OnClick reads it to suppress Clicked.
			set
			{
				bool oldValue = this._isDisabled;
				this._isDisabled = value;

				if (oldValue != this._isDisabled)
					this.OnPropertyChanged(Icon.IsDisabledPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Gets or sets the opacity of the icon, using values from 0 to 1, where 0 is fully transparent and 1 is fully opaque.
		/// </summary>
		public double Opacity
		{
			get
			{
				return this._opacity;
			}
			// Passed unchanged to the native icon. No clamping to the 0 to 1 range happens here.
			set
			{
				double oldValue = this._opacity;
				this._opacity = value;

				if (oldValue != this._opacity)
					this.OnPropertyChanged(Icon.OpacityPropertyName, oldValue, this._opacity);
			}
		}

		public double ActualViewBoxLeft
		{
			get
			{
				return this._actualViewBoxLeft;
			}
			// Set by PropertyUpdatedOverride from the fallback chain. UpdateViewboxFromUserSVG
			// writes the field directly instead, without raising a change.
			private set
			{
				var oldValue = this._actualViewBoxLeft;
				this._actualViewBoxLeft = value;

				if (oldValue != this._actualViewBoxLeft)
					this.OnPropertyChanged(Icon.ActualViewBoxLeftPropertyName, oldValue, this._actualViewBoxLeft);
			}
		}

		public double ViewBoxLeft
		{
			get
			{
				return this._viewBoxLeft;
			}
			// NaN means unset. Setting NaN restores the SVG's own left edge, or 0 when there is
			// none.
			set
			{
				var oldValue = this._viewBoxLeft;
				this._viewBoxLeft = value;

				if (oldValue != this._viewBoxLeft)
					this.OnPropertyChanged(Icon.ViewBoxLeftPropertyName, oldValue, this._viewBoxLeft);
			}
		}

		public double ActualViewBoxTop
		{
			get
			{
				return this._actualViewBoxTop;
			}
			private set
			{
				var oldValue = this._actualViewBoxTop;
				this._actualViewBoxTop = value;

				if (oldValue != this._actualViewBoxTop)
					this.OnPropertyChanged(Icon.ActualViewBoxTopPropertyName, oldValue, this._actualViewBoxTop);
			}
		}

		public double ViewBoxTop
		{
			get
			{
				return this._viewBoxTop;
			}
			set
			{
				var oldValue = this._viewBoxTop;
				this._viewBoxTop = value;

				if (oldValue != this._viewBoxTop)
					this.OnPropertyChanged(Icon.ViewBoxTopPropertyName, oldValue, this._viewBoxTop);
			}
		}

		public double ActualViewBoxWidth
		{
			get
			{
				return this._actualViewBoxWidth;
			}
			private set
			{
				var oldValue = this._actualViewBoxWidth;
				this._actualViewBoxWidth = value;

				if (oldValue != this._actualViewBoxWidth)
					this.OnPropertyChanged(Icon.ActualViewBoxWidthPropertyName, oldValue, this._actualViewBoxWidth);
			}
		}

		public double ViewBoxWidth
		{
			get
			{
				return this._viewboxWidth;
			}
			// A NaN width falls back to the SVG's own viewbox width, then to 24.
			set
			{
				var oldValue = this._viewboxWidth;
				this._viewboxWidth = value;

				if (oldValue != this._viewboxWidth)
					this.OnPropertyChanged(Icon.ViewBoxWidthPropertyName, oldValue, this._viewboxWidth);
			}
		}

		public double ActualViewBoxHeight
		{
			get
			{
				return this._actualViewBoxHeight;
			}
			private set
			{
				var oldValue = this._actualViewBoxHeight;
				this._actualViewBoxHeight = value;

				if (oldValue != this._actualViewBoxHeight)
					this.OnPropertyChanged(Icon.ActualViewBoxHeightPropertyName, oldValue, this._actualViewBoxHeight);
			}
		}

		public double ViewBoxHeight
		{
			get
			{
				return this._viewboxHeight;
			}
			set
			{
				var oldValue = this._viewboxHeight;
				this._viewboxHeight = value;

				if (oldValue != this._viewboxHeight)
					this.OnPropertyChanged(Icon.ViewBoxHeightPropertyName, oldValue, this._viewboxHeight);
			}
		}

		/// <summary>
		/// Gets or sets the width of the icon.
		/// </summary>
		[WpfSuppressWidgetMember]
		[TreatAsPX]
		public double Width
		{
			get
			{
				return this._width;
			}
			// NaN means unset. GetDesiredSize then uses the view's default width.
			set
			{
				var oldValue = this._width;
				this._width = value;

				if (oldValue != this._width)
					this.OnPropertyChanged(Icon.WidthPropertyName, oldValue, this._width);
			}
		}

		/// <summary>
		/// Gets or sets the height of the icon.
		/// </summary>
		[WpfSuppressWidgetMember]
		[TreatAsPX]
		public double Height
		{
			get
			{
				return this._height;
			}
			set
			{
				var oldValue = this._height;
				this._height = value;

				if (oldValue != this._height)
					this.OnPropertyChanged(Icon.HeightPropertyName, oldValue, this._height);
			}
		}



		/// <summary>
		/// Each dimension falls back separately to the view's default. For example, with Width 32,
		/// Height NaN and a view default of 24 by 24, the result is 32 by 24.
		/// </summary>
		[WpfSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public System.Windows.Size GetDesiredSize()
		{
			var defSize = this.View.GetDefaultSize();
			return new System.Windows.Size(Double.IsNaN( Width ) ? defSize.Width : Width, Double.IsNaN( Height ) ? defSize.Height : Height);
		}
		#endregion

		internal void OnViewReady()
		{
		}

		#region Events

		[SuppressWidgetMember]
		public event IconClickedEventHandler Clicked;

		[DontObfuscate]
		public void OnDetachedFromUI()
		{
			// Attach and detach calls are forwarded to the view unchanged.
			this.View.OnDetachedFromUI();
		}
		[DontObfuscate]
		public void OnAttachedToUI()
		{
			this.View.OnAttachedToUI();
		}
        #region TypeScript Specific

		/// <summary>
		/// Returns false without raising Clicked when the icon is disabled or no handler is
		/// attached. Otherwise it returns the Handled flag the handlers left on the shared event
		/// args.
		/// </summary>
		internal bool OnClick()
		{
			if( IsDisabled )
				return false;
            if (this.Clicked != null)
            {
				IconClickedEventArgs eventArgs = new IconClickedEventArgs();
                this.Clicked(this, eventArgs);
				return eventArgs.Handled;
            }
			return false;
        }
        #endregion
		#endregion

        protected virtual bool IsValid()
        {
            // Validity depends only on whether the view reports itself ready.
            return this.View.Ready();
        }

		[JAVASuppressWidgetMember]
		public Infragistics.Controls.Inputs.ExportData.IconVisualModelExport ExportVisualModel()
		{
			return Export();
		}

		/// <summary>
		/// Serializes the same model that ExportVisualModel returns.
		/// </summary>
		public string ExportSerializedVisualModel()
		{
			return Export().Serialize();
		}
		
		/// <summary>
		/// Builds a snapshot from the current native icon size, the view's shape data and the SVG,
		/// SVGPath and DataURL strings. SVGPaths and Source are not copied. Font fields are filled
		/// only for parts of TextStyle that are set, and a NaN font size is left out.
		/// </summary>
		internal Infragistics.Controls.Inputs.ExportData.IconVisualModelExport Export()
		{
			Infragistics.Controls.Inputs.ExportData.IconVisualModelExport iconVisualModel = new Infragistics.Controls.Inputs.ExportData.IconVisualModelExport();

			iconVisualModel.Height = Infragistics.NativeUI.GetHeight(this.View.NativeIcon);
			iconVisualModel.Width = Infragistics.NativeUI.GetWidth(this.View.NativeIcon);

			iconVisualModel.Shapes = this.View.GetShapeVisualData();
			iconVisualModel.SVG = this.SVG;
            iconVisualModel.SVGPath = this.SVGPath;
			iconVisualModel.DataURL = this.DataURL;

            if( TextStyle != null )
            {
                var textStyle = TextStyle;
                if(textStyle.FontFamily != null)
                {
					iconVisualModel.TextStyleFontFamily = textStyle.FontFamily.Source;
                }
				if( textStyle.FontSize.HasValue )
				{
					if(!Double.IsNaN( textStyle.FontSize.Value ) )
					{
						iconVisualModel.TextStyleFontSize = textStyle.FontSize.Value;
					}
				}
				if( textStyle.FontWeight.HasValue)
				{
					iconVisualModel.TextStyleFontWeight = textStyle.FontWeight.ToString();
				}
				if( textStyle.FontStyle.HasValue )
				{
					iconVisualModel.TextStyleFontStyle = textStyle.FontStyle.ToString();
                }
                if( textStyle.FontStretch.HasValue )
				{
					iconVisualModel.TextStyleFontStretch = textStyle.FontStretch.ToString();
				}

            }
			return iconVisualModel;
		}

		public void ProvideContainer( object container )
		{
			// The container is handed straight to the view. This class keeps no reference to it.
			this.View.OnContainerProvided( container );
		}

		/// <summary>
		/// Records the viewbox declared by loaded SVG and recomputes all four Actual values by
		/// writing the fields directly. That raises no change events and gives one
		/// View.UpdateViewbox call instead of four. For example, an SVG box of 0 0 48 48 with
		/// ViewBoxWidth NaN gives an ActualViewBoxWidth of 48, while a user ViewBoxWidth of 24
		/// keeps 24.
		/// </summary>
		internal void UpdateViewboxFromUserSVG( double left, double top, double width, double height )
		{
			_originalUserViewBoxLeft = left;
            _originalUserViewBoxTop = top;
            _originalUserViewBoxWidth = width;
            _originalUserViewBoxHeight = height;

            _actualViewBoxLeft = !Double.IsNaN( ViewBoxLeft ) ? ViewBoxLeft : !Double.IsNaN( _originalUserViewBoxLeft ) ? _originalUserViewBoxLeft : DefaultViewBoxLeft;
            _actualViewBoxTop = !Double.IsNaN( ViewBoxTop ) ? ViewBoxTop : !Double.IsNaN( _originalUserViewBoxTop ) ? _originalUserViewBoxTop : DefaultViewBoxTop;
            _actualViewBoxWidth = !Double.IsNaN( ViewBoxWidth ) ? ViewBoxWidth : !Double.IsNaN( _originalUserViewBoxWidth ) ? _originalUserViewBoxWidth : DefaultViewBoxWidth;
            _actualViewBoxHeight = !Double.IsNaN( ViewBoxHeight ) ? ViewBoxHeight : !Double.IsNaN( _originalUserViewBoxHeight ) ? _originalUserViewBoxHeight : DefaultViewBoxHeight;

			this.View.UpdateViewbox();
		}
	}
}
