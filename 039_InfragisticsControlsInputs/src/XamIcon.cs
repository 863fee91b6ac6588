using Infragistics.Controls.Theming.Implementation;
using Infragistics.Controls.Inputs.ExportData;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using Infragistics;
using MUC = System.Windows.Media;
using ICUIG = Infragistics.Controls.Inputs.Implementation;
using System.Windows.Media;
using Infragistics.Controls.Inputs.Implementation;
using System;
using IU = Infragistics.DependencyPropertyUtilities;
namespace Infragistics.Controls.Inputs
{
	public class XamIcon : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
	{
		
        /// <summary>
        /// The model that does the drawing. Each settable dependency property here writes through
        /// to it, and its change notifications are copied back into this control.
        /// </summary>
        internal readonly Icon _implementation = null;



		/// <summary>
		/// Name of the model property this control is writing at the moment. A notification from
		/// the model with the same name is that write coming back, so it is ignored. All four font
		/// properties store "TextStyle" here, because they all write the model's TextStyle.
		/// </summary>
		protected string _innerPropertyBeingSet;

		/// <summary>
		/// Grid handed to the model as its drawing surface. It is created in the constructor and
		/// only placed into the visual tree when the template is applied.
		/// </summary>
		private Grid _contentGrid;

		
		#region Constructors

		/// <summary>
		/// Creates its own model. Use the internal overload to supply a model that already exists.
		/// </summary>
		public XamIcon() : this(new Icon())
		{
			return;
		}
		
		/// <summary>
		/// Wires the control to a given model. The order matters: the model gets its back-reference
		/// before anything else. Then this control subscribes to the model's notifications. Only
		/// after that is the container set up, so changes the model raises during setup reach this
		/// control. A model that does not implement INotifyPropertyChanged is still accepted, but
		/// nothing it changes is ever copied back.
		/// </summary>
		internal XamIcon(Icon impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;


            INotifyPropertyChanged i = this._implementation as INotifyPropertyChanged;
            if(i != null)
            {
                i.PropertyChanged += new PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
            }
            this.OnCreateImplementation();

			return;
		}
		#endregion Constructors

		#region Events

		/// <summary>
		/// Backing delegate for PropertyChanged. The event uses explicit accessors so that
		/// OnPropertyChanged can invoke this field directly.
		/// </summary>
		private PropertyChangedEventHandler _propertyChanged;
		/// <summary>
		/// Occurs when the value of a property changes on this instance.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				this._propertyChanged += value;
			}
			
			remove
			{
				this._propertyChanged -= value;
			}
		}

		#endregion //Events
		#region Methods
		#region Public

		/// <summary>
		/// Provides funcationality to export a serialized version of the widget's visual model.
		/// </summary>
		/// <returns>A serialized version of the widget's visual model as a string.</returns>
		public string ExportSerializedVisualModel()
		{
			return this.Implementation.ExportSerializedVisualModel();
		}


		/// <summary>
		/// endpoint for the ExportVisualModel which returns a structure that is used in the serializer
		/// </summary>
		/// <returns />
		public IconVisualModelExport ExportVisualModel()
		{
			return this.Implementation.ExportVisualModel();
		}


		/// <summary>
		/// Abstract function called when the implementation is attached to UI
		/// </summary>
		public void OnAttachedToUI()
		{
			this.Implementation.OnAttachedToUI();
		}


		/// <summary>
		/// Sets up the default style, size tracking and the content container of the implementation
		/// </summary>
		private void OnCreateImplementation()
		{
            // Sets the style key so the theme style for XamIcon is picked up rather than the one
            // for ContentControl.
            this.DefaultStyleKey = typeof(XamIcon);


			// Keeps the model's size in step with this control's declared Width and Height.
			this.SizeChanged += new SizeChangedEventHandler(XamIcon_SizeChanged);

			// The same Grid instance is later put into PART_CONTENT, so the model draws into
			// whatever this control shows.
			this._contentGrid = new Grid();
			this.Implementation.ProvideContainer(this._contentGrid);
		}	
		
		/// <summary>
		/// Abstract function called when the implementation is detached to UI
		/// </summary>
		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}
		
		/// <summary>
		/// Copies model values into this control after the model reports a change, then raises
		/// PropertyChanged for the affected names.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
            // Each value set here also runs that property's change callback, which writes the same
            // value back into the model under the guard in SetInnerProperty.
            if (string.IsNullOrEmpty(propertyName) == true)
            {
                this.SetValue(ActualFillPropertyKey, this.Implementation.ActualFill);
                this.SetValue(ActualStrokePropertyKey, this.Implementation.ActualStroke);
                this.SetValue(ActualStrokeWidthPropertyKey, this.Implementation.ActualStrokeWidth);
                this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                this.SetValue(ActualViewBoxHeightPropertyKey, this.Implementation.ActualViewBoxHeight);
                this.SetValue(ActualViewBoxLeftPropertyKey, this.Implementation.ActualViewBoxLeft);
                this.SetValue(ActualViewBoxTopPropertyKey, this.Implementation.ActualViewBoxTop);
                this.SetValue(ActualViewBoxWidthPropertyKey, this.Implementation.ActualViewBoxWidth);
                this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(DataURLProperty, this.Implementation.DataURL);
                this.SetCurrentValue(FillProperty, this.Implementation.Fill);
                this.SetCurrentValue(FillColorsProperty, this.Implementation.FillColors);
                this.SetCurrentValue(HoverFillProperty, this.Implementation.HoverFill);
                this.SetCurrentValue(HoverStrokeProperty, this.Implementation.HoverStroke);
                this.SetCurrentValue(HoverStrokeThicknessProperty, this.Implementation.HoverStrokeThickness);
                this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                this.SetCurrentValue(OpacityProperty, this.Implementation.Opacity);
                this.SetCurrentValue(PrimaryFillColorProperty, this.Implementation.PrimaryFillColor);
                this.SetCurrentValue(PrimaryStrokeColorProperty, this.Implementation.PrimaryStrokeColor);
                this.SetCurrentValue(SecondaryFillColorProperty, this.Implementation.SecondaryFillColor);
                this.SetCurrentValue(SecondaryStrokeColorProperty, this.Implementation.SecondaryStrokeColor);
                this.SetCurrentValue(SourceProperty, this.Implementation.Source);
                this.SetCurrentValue(StrokeProperty, this.Implementation.Stroke);
                this.SetCurrentValue(StrokeColorsProperty, this.Implementation.StrokeColors);
                this.SetCurrentValue(StrokeWidthProperty, this.Implementation.StrokeWidth);
                this.SetCurrentValue(SVGProperty, this.Implementation.SVG);
                this.SetCurrentValue(SVGPathProperty, this.Implementation.SVGPath);
                this.SetCurrentValue(SVGPathsProperty, this.Implementation.SVGPaths);
                this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                // The fallbacks "Verdana", 13.0, Normal and Normal must match the registered
                // defaults of the four font properties. If they differ, a model without a
                // TextStyle would move the properties away from their defaults.
                this.SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                this.SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
                this.SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                this.SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                this.SetCurrentValue(ViewBoxHeightProperty, this.Implementation.ViewBoxHeight);
                this.SetCurrentValue(ViewBoxLeftProperty, this.Implementation.ViewBoxLeft);
                this.SetCurrentValue(ViewBoxTopProperty, this.Implementation.ViewBoxTop);
                this.SetCurrentValue(ViewBoxWidthProperty, this.Implementation.ViewBoxWidth);
            }
            else
            {
                // Each model name maps to exactly one property here. A case added to this switch
                // also needs a matching name in the notification switch below, or bindings will
                // not see the change.
                switch (propertyName)
                {
                    case "ActualFill":
                        this.SetValue(ActualFillPropertyKey, this.Implementation.ActualFill);
                        break;
                    case "ActualStroke":
                        this.SetValue(ActualStrokePropertyKey, this.Implementation.ActualStroke);
                        break;
                    case "ActualStrokeWidth":
                        this.SetValue(ActualStrokeWidthPropertyKey, this.Implementation.ActualStrokeWidth);
                        break;
                    case "ActualTextColor":
                        this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
                        break;
                    case "ActualViewBoxHeight":
                        this.SetValue(ActualViewBoxHeightPropertyKey, this.Implementation.ActualViewBoxHeight);
                        break;
                    case "ActualViewBoxLeft":
                        this.SetValue(ActualViewBoxLeftPropertyKey, this.Implementation.ActualViewBoxLeft);
                        break;
                    case "ActualViewBoxTop":
                        this.SetValue(ActualViewBoxTopPropertyKey, this.Implementation.ActualViewBoxTop);
                        break;
                    case "ActualViewBoxWidth":
                        this.SetValue(ActualViewBoxWidthPropertyKey, this.Implementation.ActualViewBoxWidth);
                        break;
                    case "BaseTheme":
                        this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "DataURL":
                        this.SetCurrentValue(DataURLProperty, this.Implementation.DataURL);
                        break;
                    case "Fill":
                        this.SetCurrentValue(FillProperty, this.Implementation.Fill);
                        break;
                    case "FillColors":
                        this.SetCurrentValue(FillColorsProperty, this.Implementation.FillColors);
                        break;
                    case "HoverFill":
                        this.SetCurrentValue(HoverFillProperty, this.Implementation.HoverFill);
                        break;
                    case "HoverStroke":
                        this.SetCurrentValue(HoverStrokeProperty, this.Implementation.HoverStroke);
                        break;
                    case "HoverStrokeThickness":
                        this.SetCurrentValue(HoverStrokeThicknessProperty, this.Implementation.HoverStrokeThickness);
                        break;
                    case "HoverTextColor":
                        this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
                        break;
                    case "IsDisabled":
                        this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsHover":
                        this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
                        break;
                    case "Opacity":
                        this.SetCurrentValue(OpacityProperty, this.Implementation.Opacity);
                        break;
                    case "PrimaryFillColor":
                        this.SetCurrentValue(PrimaryFillColorProperty, this.Implementation.PrimaryFillColor);
                        break;
                    case "PrimaryStrokeColor":
                        this.SetCurrentValue(PrimaryStrokeColorProperty, this.Implementation.PrimaryStrokeColor);
                        break;
                    case "SecondaryFillColor":
                        this.SetCurrentValue(SecondaryFillColorProperty, this.Implementation.SecondaryFillColor);
                        break;
                    case "SecondaryStrokeColor":
                        this.SetCurrentValue(SecondaryStrokeColorProperty, this.Implementation.SecondaryStrokeColor);
                        break;
                    case "Source":
                        this.SetCurrentValue(SourceProperty, this.Implementation.Source);
                        break;
                    case "Stroke":
                        this.SetCurrentValue(StrokeProperty, this.Implementation.Stroke);
                        break;
                    case "StrokeColors":
                        this.SetCurrentValue(StrokeColorsProperty, this.Implementation.StrokeColors);
                        break;
                    case "StrokeWidth":
                        this.SetCurrentValue(StrokeWidthProperty, this.Implementation.StrokeWidth);
                        break;
                    case "SVG":
                        this.SetCurrentValue(SVGProperty, this.Implementation.SVG);
                        break;
                    case "SVGPath":
                        this.SetCurrentValue(SVGPathProperty, this.Implementation.SVGPath);
                        break;
                    case "SVGPaths":
                        this.SetCurrentValue(SVGPathsProperty, this.Implementation.SVGPaths);
                        break;
                    case "TextColor":
                        this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                        break;
                    case "TextStyle":
                        // One TextStyle change updates all four font properties, because any part
                        // of the style may have changed.
                        this.SetCurrentValue(FontFamilyProperty, FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
                        this.SetCurrentValue(FontSizeProperty, FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
                        this.SetCurrentValue(FontWeightProperty, FontUtil.GetFontWeight(this.Implementation.TextStyle, FontWeights.Normal));
                        this.SetCurrentValue(FontStyleProperty, FontUtil.GetFontStyle(this.Implementation.TextStyle, FontStyles.Normal));
                        break;
                    case "ViewBoxHeight":
                        this.SetCurrentValue(ViewBoxHeightProperty, this.Implementation.ViewBoxHeight);
                        break;
                    case "ViewBoxLeft":
                        this.SetCurrentValue(ViewBoxLeftProperty, this.Implementation.ViewBoxLeft);
                        break;
                    case "ViewBoxTop":
                        this.SetCurrentValue(ViewBoxTopProperty, this.Implementation.ViewBoxTop);
                        break;
                    case "ViewBoxWidth":
                        this.SetCurrentValue(ViewBoxWidthProperty, this.Implementation.ViewBoxWidth);
                        break;
                }

            }

            // An empty name tells listeners that all properties changed, so one notification
            // covers the whole bulk refresh above.
            if (string.IsNullOrEmpty(propertyName) == true)
            {
                this.OnPropertyChanged("");
                return;
            }

            switch (propertyName)
            {
                // Listeners see the four font property names, never "TextStyle", because TextStyle
                // is not a property of this control.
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
                    this.OnPropertyChanged(propertyName);
                    break;
            }
		}
		
		/// <summary>
		/// Drops the notification the model raises while SetInnerProperty writes that same
		/// property. Without this check, a value set on this control would be copied straight back
		/// from the model while it is still being set.
		/// </summary>
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }
            this.OnImplementation_PropertyChanged(e.PropertyName);
		}

        /// <summary>
        /// Implementation of ProvideContainer
        /// </summary>
        /// <param name="container">container object</param>
        public void ProvideContainer(object container)
        {
            this.Implementation.ProvideContainer(container);
        }

        /// <summary>
        /// Runs a write to the model while its notifications for propertyName are suppressed.
        /// </summary>
        internal static void SetInnerProperty<T>(
                        T d, object newValue,
                        Action<T, object> setter,
                        string propertyName) where T : XamIcon
        {
            var oldVal = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try { setter(d, newValue); }
            finally { d._innerPropertyBeingSet = oldVal; }
        }

        /// <summary>
        /// Applies the control template and places the content container into the template's content part.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The template must contain a ContentControl named PART_CONTENT. If the part is
            // missing, the next line throws a null reference exception. If the part has another
            // type, the cast throws.
            if (this.RootContent != null)
                this.RootContent.Content = null;
            this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            // Puts the model's container Grid on screen. Until a template is applied, the icon is
            // drawn into a Grid that is not in the visual tree.
            this.RootContent.Content = this._contentGrid;
        }

		#endregion //Public
		#region Protected

		/// <summary>
		/// Raises the PropertyChanged event.
		/// </summary>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// With no subscribers, nothing is raised.
			if (this._propertyChanged != null)
			{
				this._propertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}
        #endregion //Protected

		#region Private

		/// <summary>
		/// Copies Width and Height, not ActualWidth and ActualHeight. A control sized only by
		/// layout leaves Width and Height at their unset value, NaN, and that is what the model
		/// receives.
		/// </summary>
		private void XamIcon_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			this.Implementation.Width = this.Width;
			this.Implementation.Height = this.Height;
		}

		#endregion //Private

        #endregion //Methods
		#region Properties
		#region Public

		
        /// <summary>
        /// Read-only: only this class holds the key, so outside code can observe ActualFill but not
        /// set it. The value comes only from the model.
        /// </summary>
        private static readonly DependencyPropertyKey ActualFillPropertyKey =
            IU.RegisterReadOnly("ActualFill", typeof(MUC.Brush), typeof(XamIcon), Icon.DefaultFill, null);
        public static readonly DependencyProperty ActualFillProperty =
            ActualFillPropertyKey.DependencyProperty;
        
        /// <summary>
		/// Returns the value of the 'ActualFill' dependency property.
		/// </summary>
		/// <seealso cref="ActualFillProperty"/>
		public MUC.Brush ActualFill
		{
            get
            {
                return (MUC.Brush)GetValue(ActualFillProperty);
            }
            private set
            {
                this.SetValue(ActualFillPropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualStroke' dependency property
		/// </summary>
        private static readonly DependencyPropertyKey ActualStrokePropertyKey =
            IU.RegisterReadOnly("ActualStroke", typeof(Brush), typeof(XamIcon), Icon.DefaultStroke, null);
        /// <summary>
        /// Public identifier for ActualStroke, used for bindings and GetValue. Setting the value
        /// still needs the private key.
        /// </summary>
        public static readonly DependencyProperty ActualStrokeProperty =
            ActualStrokePropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualStroke' dependency property.
		/// </summary>
		/// <seealso cref="ActualStrokeProperty"/>
		public Brush ActualStroke
		{
            get
            {
                return (Brush)this.GetValue(ActualStrokeProperty);
            }
            private set
            {
                this.SetValue(ActualStrokePropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualStrokeWidth' dependency property
		/// </summary>
        private static readonly DependencyPropertyKey ActualStrokeWidthPropertyKey =
            IU.RegisterReadOnly("ActualStrokeWidth", typeof(double), typeof(XamIcon), Icon.DefaultStrokeWidth, null);
        /// <summary>
        /// The default equals StrokeWidth's default, Icon.DefaultStrokeWidth.
        /// </summary>
        public static readonly DependencyProperty ActualStrokeWidthProperty =
            ActualStrokeWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualStrokeWidth' dependency property.
		/// </summary>
		/// <seealso cref="ActualStrokeWidthProperty"/>
		public double ActualStrokeWidth
		{
            get
            {
                return (double)this.GetValue(ActualStrokeWidthProperty);
            }
            private set
            {
                this.SetValue(ActualStrokeWidthPropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualTextColor' dependency property
		/// </summary>
        private static readonly DependencyPropertyKey ActualTextColorPropertyKey =
            IU.RegisterReadOnly("ActualTextColor", typeof(Brush), typeof(XamIcon), Icon.DefaultTextColor, null);
        /// <summary>
        /// The default equals TextColor's default, Icon.DefaultTextColor.
        /// </summary>
        public static readonly DependencyProperty ActualTextColorProperty =
            ActualTextColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualTextColor' dependency property.
		/// </summary>
		/// <seealso cref="ActualTextColorProperty"/>
		public Brush ActualTextColor
		{
            get
            {
                return (Brush)this.GetValue(ActualTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualTextColorPropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualViewBoxHeight' dependency property
		/// </summary>
        private static readonly DependencyPropertyKey ActualViewBoxHeightPropertyKey =
            IU.RegisterReadOnly("ActualViewBoxHeight", typeof(double), typeof(XamIcon), 24d, null);
        /// <summary>
        /// The default is 24, whereas the settable ViewBoxHeight defaults to NaN. This value is
        /// what the model reports it actually uses, so the two can differ.
        /// </summary>
        public static readonly DependencyProperty ActualViewBoxHeightProperty =
            ActualViewBoxHeightPropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualViewBoxHeight' dependency property.
		/// </summary>
		/// <seealso cref="ActualViewBoxHeightProperty"/>
		public double ActualViewBoxHeight
		{
            get
            {
                return (double)this.GetValue(ActualViewBoxHeightProperty);
            }
            private set
            {
                this.SetValue(ActualViewBoxHeightPropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualViewBoxLeft' dependency property
		/// </summary>
        private static readonly DependencyPropertyKey ActualViewBoxLeftPropertyKey =
            IU.RegisterReadOnly("ActualViewBoxLeft", typeof(double), typeof(XamIcon), 0d, null);
        /// <summary>
        /// The default is 0, whereas the settable ViewBoxLeft defaults to NaN.
        /// </summary>
        public static readonly DependencyProperty ActualViewBoxLeftProperty =
            ActualViewBoxLeftPropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualViewBoxLeft' dependency property.
		/// </summary>
		/// <seealso cref="ActualViewBoxLeftProperty"/>
		public double ActualViewBoxLeft
		{
			get
            {
                return (double)this.GetValue(ActualViewBoxLeftProperty);
            }
            private set
            {
                this.SetValue(ActualViewBoxLeftPropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualViewBoxTop' dependency property
		/// </summary>
		private static readonly DependencyPropertyKey ActualViewBoxTopPropertyKey =
            IU.RegisterReadOnly("ActualViewBoxTop", typeof(double), typeof(XamIcon), 0d, null);
        /// <summary>
        /// The default is 0, whereas the settable ViewBoxTop defaults to NaN.
        /// </summary>
        public static readonly DependencyProperty ActualViewBoxTopProperty =
            ActualViewBoxTopPropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualViewBoxTop' dependency property.
		/// </summary>
		/// <seealso cref="ActualViewBoxTopProperty"/>
		public double ActualViewBoxTop
		{
			get
            {
                return (double)this.GetValue(ActualViewBoxTopProperty);
            }
            private set
            {
                this.SetValue(ActualViewBoxTopPropertyKey, value);
            }
		}


		/// <summary>
		/// Identifies the 'ActualViewBoxWidth' dependency property
		/// </summary>
        private static readonly DependencyPropertyKey ActualViewBoxWidthPropertyKey =
            IU.RegisterReadOnly("ActualViewBoxWidth", typeof(double), typeof(XamIcon), 24d, null);
        /// <summary>
        /// The default is 24, whereas the settable ViewBoxWidth defaults to NaN.
        /// </summary>
        public static readonly DependencyProperty ActualViewBoxWidthProperty =
            ActualViewBoxWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Returns the value of the 'ActualViewBoxWidth' dependency property.
		/// </summary>
		/// <seealso cref="ActualViewBoxWidthProperty"/>
		public double ActualViewBoxWidth
		{
			get
            {
                return (double)this.GetValue(ActualViewBoxWidthProperty);
            }
            private set
            {
                this.SetValue(ActualViewBoxWidthPropertyKey, value);
            }
		}

		/// <summary>
		/// Identifies the 'BaseTheme' dependency property
		/// </summary>

        public static readonly DependencyProperty BaseThemeProperty =
            IU.Register("BaseTheme", typeof(BaseControlTheme), typeof(XamIcon), BaseControlTheme.Default,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme"));

		/// <summary>
		/// Returns or sets the value of the 'BaseTheme' dependency property.
		/// </summary>
		/// <seealso cref="BaseThemeProperty"/>
		public BaseControlTheme BaseTheme
		{
			// Every settable property below follows the same pattern. A change runs the registered
			// callback, and the callback writes the new value to the model through
			// SetInnerProperty using the model's property name.
			get
			{
				return (BaseControlTheme)this.GetValue(XamIcon.BaseThemeProperty);
			}
			set
			{
				this.SetValue(XamIcon.BaseThemeProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'DataURL' dependency property
		/// </summary>

        public static readonly DependencyProperty DataURLProperty =
            IU.Register("DataURL", typeof(string), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.DataURL = (string)v, "DataURL"));

		/// <summary>
		/// Returns or sets the value of the 'DataURL' dependency property.
		/// </summary>
		/// <seealso cref="DataURLProperty"/>
		public string DataURL
		{
			get
			{
				return (string)this.GetValue(XamIcon.DataURLProperty);
			}
			set
			{
				this.SetValue(XamIcon.DataURLProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'Fill' dependency property
		/// </summary>

        public static readonly DependencyProperty FillProperty =
            IU.Register("Fill", typeof(MUC.Brush), typeof(XamIcon), Icon.DefaultFill,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.Fill = (MUC.Brush)v, "Fill"));

		/// <summary>
		/// Returns or sets the value of the 'Fill' dependency property.
		/// </summary>
		/// <seealso cref="FillProperty"/>
		public MUC.Brush Fill
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.FillProperty);
			}
			set
			{
				this.SetValue(XamIcon.FillProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'FillColors' dependency property
		/// </summary>

        public static readonly DependencyProperty FillColorsProperty =
            IU.Register("FillColors", typeof(BrushCollection), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.FillColors = (BrushCollection)v, "FillColors"));

		/// <summary>
		/// Returns or sets the value of the 'FillColors' dependency property.
		/// </summary>
		/// <seealso cref="FillColorsProperty"/>
		public BrushCollection FillColors
		{
			get
			{
				return (BrushCollection)this.GetValue(XamIcon.FillColorsProperty);
			}
			set
			{
				this.SetValue(XamIcon.FillColorsProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'FontFamily' dependency property
		/// </summary>

        public static readonly DependencyProperty FontFamilyProperty =
            IU.Register("FontFamily", typeof(MUC.FontFamily), typeof(XamIcon), new MUC.FontFamily("Verdana"),
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.TextStyle = FontUtil.SetFontFamily(c._implementation.TextStyle, (MUC.FontFamily)v, 13, FontWeights.Normal, FontStyles.Normal), "TextStyle"));

		/// <summary>
		/// Returns or sets the value of the 'FontFamily' dependency property.
		/// </summary>
		/// <seealso cref="FontFamilyProperty"/>
		public MUC.FontFamily FontFamily
		{
			get
			{
				return (MUC.FontFamily)this.GetValue(XamIcon.FontFamilyProperty);
			}
			set
			{
				this.SetValue(XamIcon.FontFamilyProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'FontSize' dependency property
		/// </summary>

        public static readonly DependencyProperty FontSizeProperty =
            IU.Register("FontSize", typeof(double), typeof(XamIcon), 13.0,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c._implementation.TextStyle = FontUtil.SetFontSize(c._implementation.TextStyle, (double)v, "Verdana", FontWeights.Normal, FontStyles.Normal), "TextStyle"));

		/// <summary>
		/// Returns or sets the value of the 'FontSize' dependency property.
		/// </summary>
		/// <seealso cref="FontSizeProperty"/>
		public double FontSize
		{
			get
			{
				return (double)this.GetValue(XamIcon.FontSizeProperty);
			}
			set
			{
				this.SetValue(XamIcon.FontSizeProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'FontStyle' dependency property
		/// </summary>

        public static readonly DependencyProperty FontStyleProperty =
            IU.Register("FontStyle", typeof(FontStyle), typeof(XamIcon), FontStyles.Normal,
                (d,e)=> SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.TextStyle = FontUtil.SetFontStyle(c._implementation.TextStyle, (FontStyle)v, "Verdana", 13, FontWeights.Normal), "TextStyle"));

		/// <summary>
		/// Returns or sets the value of the 'FontStyle' dependency property.
		/// </summary>
		/// <seealso cref="FontStyleProperty"/>
		public FontStyle FontStyle
		{
			get
			{
				return (FontStyle)this.GetValue(XamIcon.FontStyleProperty);
			}
			set
			{
				this.SetValue(XamIcon.FontStyleProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'FontWeight' dependency property
		/// </summary>

        public static readonly DependencyProperty FontWeightProperty =
            IU.Register("FontWeight", typeof(FontWeight), typeof(XamIcon), FontWeights.Normal,
                (d, e) => SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c._implementation.TextStyle = FontUtil.SetFontWeight(c._implementation.TextStyle, (FontWeight)v, "Verdana", 13, FontStyles.Normal), "TextStyle"));

		/// <summary>
		/// Returns or sets the value of the 'FontWeight' dependency property.
		/// </summary>
		/// <seealso cref="FontWeightProperty"/>
		public FontWeight FontWeight
		{
			get
			{
				return (FontWeight)this.GetValue(XamIcon.FontWeightProperty);
			}
			set
			{
				this.SetValue(XamIcon.FontWeightProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'HoverFill' dependency property
		/// </summary>

        public static readonly DependencyProperty HoverFillProperty =
            IU.Register("HoverFill", typeof(MUC.Brush), typeof(XamIcon), Icon.DefaultHoverFill,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.HoverFill = (MUC.Brush)v, "HoverFill"));

		/// <summary>
		/// Returns or sets the value of the 'HoverFill' dependency property.
		/// </summary>
		/// <seealso cref="HoverFillProperty"/>
		public MUC.Brush HoverFill
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.HoverFillProperty);
			}
			set
			{
				this.SetValue(XamIcon.HoverFillProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'HoverStroke' dependency property
		/// </summary>

        public static readonly DependencyProperty HoverStrokeProperty =
            IU.Register("HoverStroke", typeof(MUC.Brush), typeof(XamIcon), Icon.DefaultHoverStroke, 
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.HoverStroke = (MUC.Brush)v, "HoverStroke"));

		/// <summary>
		/// Returns or sets the value of the 'HoverStroke' dependency property.
		/// </summary>
		/// <seealso cref="HoverStrokeProperty"/>
		public MUC.Brush HoverStroke
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.HoverStrokeProperty);
			}
			set
			{
				this.SetValue(XamIcon.HoverStrokeProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'HoverStrokeThickness' dependency property
		/// </summary>

        public static readonly DependencyProperty HoverStrokeThicknessProperty =
            IU.Register("HoverStrokeThickness", typeof(double), typeof(XamIcon), Icon.DefaultHoverStrokeWidth, 
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.HoverStrokeThickness = (double)v, "HoverStrokeThickness"));

		/// <summary>
		/// Returns or sets the value of the 'HoverStrokeThickness' dependency property.
		/// </summary>
		/// <seealso cref="HoverStrokeThicknessProperty"/>
		public double HoverStrokeThickness
		{
			get
			{
				return (double)this.GetValue(XamIcon.HoverStrokeThicknessProperty);
			}
			set
			{
				this.SetValue(XamIcon.HoverStrokeThicknessProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'HoverTextColor' dependency property
		/// </summary>

        public static readonly DependencyProperty HoverTextColorProperty =
            IU.Register("HoverTextColor", typeof(MUC.Brush), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.HoverTextColor = (MUC.Brush)v, "HoverTextColor"));

		/// <summary>
		/// Returns or sets the value of the 'HoverTextColor' dependency property.
		/// </summary>
		/// <seealso cref="HoverTextColorProperty"/>
		public MUC.Brush HoverTextColor
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.HoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamIcon.HoverTextColorProperty, value);
			}
		}

		/// <summary>
		/// Returns the widget's injected implementation instance. 
		/// </summary>
		internal ICUIG.Icon Implementation
		{
			get
			{
				return this._implementation;
			}
		}


		/// <summary>
		/// Identifies the 'IsDisabled' dependency property
		/// </summary>

        public static readonly DependencyProperty IsDisabledProperty =
            IU.Register("IsDisabled", typeof(bool), typeof(XamIcon), false,
                 (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c._implementation.IsDisabled = (bool)v, "IsDisabled"));

		/// <summary>
		/// Returns or sets the value of the 'IsDisabled' dependency property.
		/// </summary>
		/// <seealso cref="IsDisabledProperty"/>
		public bool IsDisabled
		{
			get
			{
				return (bool)this.GetValue(XamIcon.IsDisabledProperty);
			}
			set
			{
				this.SetValue(XamIcon.IsDisabledProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'IsHover' dependency property
		/// </summary>

        public static readonly DependencyProperty IsHoverProperty =
            IU.Register("IsHover", typeof(bool), typeof(XamIcon), false,
                (d, e) => SetInnerProperty((XamIcon)d, e.NewValue, (c, v) => c._implementation.IsHover = (bool)v, "IsHover"));

		/// <summary>
		/// Returns or sets the value of the 'IsHover' dependency property.
		/// </summary>
		/// <seealso cref="IsHoverProperty"/>
		public bool IsHover
		{
			get
			{
				return (bool)this.GetValue(XamIcon.IsHoverProperty);
			}
			set
			{
				this.SetValue(XamIcon.IsHoverProperty, value);
			}
		}
		/// <summary>
		/// Gives the owning framework access to the model through the interface, without making
		/// Implementation public.
		/// </summary>
		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }


		/// <summary>
		/// Identifies the 'Opacity' dependency property
		/// </summary>

        public static readonly DependencyProperty OpacityProperty =
            IU.Register("Opacity", typeof(double), typeof(XamIcon), 1.0,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.Opacity = (double)v, "Opacity"));

		/// <summary>
		/// Returns or sets the value of the 'Opacity' dependency property.
		/// </summary>
		/// <seealso cref="OpacityProperty"/>
		public double Opacity
		{
			get
			{
				return (double)this.GetValue(XamIcon.OpacityProperty);
			}
			set
			{
				this.SetValue(XamIcon.OpacityProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'PrimaryFillColor' dependency property
		/// </summary>

        public static readonly DependencyProperty PrimaryFillColorProperty =
            IU.Register("PrimaryFillColor", typeof(MUC.Brush), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.PrimaryFillColor = (MUC.Brush)v, "PrimaryFillColor"));

		/// <summary>
		/// Returns or sets the value of the 'PrimaryFillColor' dependency property.
		/// </summary>
		/// <seealso cref="PrimaryFillColorProperty"/>
		public MUC.Brush PrimaryFillColor
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.PrimaryFillColorProperty);
			}
			set
			{
				this.SetValue(XamIcon.PrimaryFillColorProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'PrimaryStrokeColor' dependency property
		/// </summary>

        public static readonly DependencyProperty PrimaryStrokeColorProperty =
            IU.Register("PrimaryStrokeColor", typeof(MUC.Brush), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.PrimaryStrokeColor = (MUC.Brush)v, "PrimaryStrokeColor"));

		/// <summary>
		/// Returns or sets the value of the 'PrimaryStrokeColor' dependency property.
		/// </summary>
		/// <seealso cref="PrimaryStrokeColorProperty"/>
		public MUC.Brush PrimaryStrokeColor
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.PrimaryStrokeColorProperty);
			}
			set
			{
				this.SetValue(XamIcon.PrimaryStrokeColorProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'SecondaryFillColor' dependency property
		/// </summary>

        public static readonly DependencyProperty SecondaryFillColorProperty =
            IU.Register("SecondaryFillColor", typeof(MUC.Brush), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.SecondaryFillColor = (MUC.Brush)v, "SecondaryFillColor"));

		/// <summary>
		/// Returns or sets the value of the 'SecondaryFillColor' dependency property.
		/// </summary>
		/// <seealso cref="SecondaryFillColorProperty"/>
		public MUC.Brush SecondaryFillColor
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.SecondaryFillColorProperty);
			}
			set
			{
				this.SetValue(XamIcon.SecondaryFillColorProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'SecondaryStrokeColor' dependency property
		/// </summary>

        public static readonly DependencyProperty SecondaryStrokeColorProperty =
            IU.Register("SecondaryStrokeColor", typeof(MUC.Brush), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.SecondaryStrokeColor = (MUC.Brush)v, "SecondaryStrokeColor"));

		/// <summary>
		/// Returns or sets the value of the 'SecondaryStrokeColor' dependency property.
		/// </summary>
		/// <seealso cref="SecondaryStrokeColorProperty"/>
		public MUC.Brush SecondaryStrokeColor
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.SecondaryStrokeColorProperty);
			}
			set
			{
				this.SetValue(XamIcon.SecondaryStrokeColorProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'Source' dependency property
		/// </summary>

        public static readonly DependencyProperty SourceProperty =
            IU.Register("Source", typeof(object), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.Source = v, "Source"));

		/// <summary>
		/// Returns or sets the value of the 'Source' dependency property.
		/// </summary>
		/// <seealso cref="SourceProperty"/>
		public object Source
		{
			get
			{
				return this.GetValue(XamIcon.SourceProperty);
			}
			set
			{
				this.SetValue(XamIcon.SourceProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'Stroke' dependency property
		/// </summary>

        public static readonly DependencyProperty StrokeProperty =
            IU.Register("Stroke", typeof(MUC.Brush), typeof(XamIcon), Icon.DefaultStroke,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.Stroke = (MUC.Brush)v, "Stroke"));
		/// <summary>
		/// Returns or sets the value of the 'Stroke' dependency property.
		/// </summary>
		/// <seealso cref="StrokeProperty"/>
		public MUC.Brush Stroke
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.StrokeProperty);
			}
			set
			{
				this.SetValue(XamIcon.StrokeProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'StrokeColors' dependency property
		/// </summary>

        public static readonly DependencyProperty StrokeColorsProperty =
            IU.Register("StrokeColors", typeof(BrushCollection), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.StrokeColors = (BrushCollection)v, "StrokeColors"));

		/// <summary>
		/// Returns or sets the value of the 'StrokeColors' dependency property.
		/// </summary>
		/// <seealso cref="StrokeColorsProperty"/>
		public BrushCollection StrokeColors
		{
			get
			{
				return (BrushCollection)this.GetValue(XamIcon.StrokeColorsProperty);
			}
			set
			{
				this.SetValue(XamIcon.StrokeColorsProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'StrokeWidth' dependency property
		/// </summary>

        public static readonly DependencyProperty StrokeWidthProperty =
            IU.Register("StrokeWidth", typeof(double), typeof(XamIcon), Icon.DefaultStrokeWidth, 
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.StrokeWidth = (double)v, "StrokeWidth"));

		/// <summary>
		/// Returns or sets the value of the 'StrokeWidth' dependency property.
		/// </summary>
		/// <seealso cref="StrokeWidthProperty"/>
		public double StrokeWidth
		{
			get
			{
				return (double)this.GetValue(XamIcon.StrokeWidthProperty);
			}
			set
			{
				this.SetValue(XamIcon.StrokeWidthProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'SVG' dependency property
		/// </summary>

        public static readonly DependencyProperty SVGProperty =
            IU.Register("SVG", typeof(string), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.SVG = (string)v, "SVG"));
		/// <summary>
		/// Returns or sets the value of the 'SVG' dependency property.
		/// </summary>
		/// <seealso cref="SVGProperty"/>
		public string SVG
		{
			get
			{
				return (string)this.GetValue(XamIcon.SVGProperty);
			}
			set
			{
				this.SetValue(XamIcon.SVGProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'SVGPath' dependency property
		/// </summary>

        public static readonly DependencyProperty SVGPathProperty =
            IU.Register("SVGPath", typeof(string), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.SVGPath = (string)v, "SVGPath"));
		/// <summary>
		/// Returns or sets the value of the 'SVGPath' dependency property.
		/// </summary>
		/// <seealso cref="SVGPathProperty"/>
		public string SVGPath
		{
			get
			{
				return (string)this.GetValue(XamIcon.SVGPathProperty);
			}
			set
			{
				this.SetValue(XamIcon.SVGPathProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'SVGPaths' dependency property
		/// </summary>

        public static readonly DependencyProperty SVGPathsProperty =
            IU.Register("SVGPaths", typeof(string[]), typeof(XamIcon), null,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.SVGPaths = (string[])v, "SVGPaths"));

		/// <summary>
		/// Returns or sets the value of the 'SVGPaths' dependency property.
		/// </summary>
		/// <seealso cref="SVGPathsProperty"/>
		public string[] SVGPaths
		{
			get
			{
				return (string[])this.GetValue(XamIcon.SVGPathsProperty);
			}
			set
			{
				this.SetValue(XamIcon.SVGPathsProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'TextColor' dependency property
		/// </summary>

        public static readonly DependencyProperty TextColorProperty =
            IU.Register("TextColor", typeof(MUC.Brush), typeof(XamIcon), Icon.DefaultTextColor,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.TextColor = (MUC.Brush)v, "TextColor"));
		/// <summary>
		/// Returns or sets the value of the 'TextColor' dependency property.
		/// </summary>
		/// <seealso cref="TextColorProperty"/>
		public MUC.Brush TextColor
		{
			get
			{
				return (MUC.Brush)this.GetValue(XamIcon.TextColorProperty);
			}
			set
			{
				this.SetValue(XamIcon.TextColorProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'ViewBoxHeight' dependency property
		/// </summary>

        public static readonly DependencyProperty ViewBoxHeightProperty =
            IU.Register("ViewBoxHeight", typeof(double), typeof(XamIcon), Double.NaN,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.ViewBoxHeight = (double)v, "ViewBoxHeight"));

		/// <summary>
		/// Returns or sets the value of the 'ViewBoxHeight' dependency property.
		/// </summary>
		/// <seealso cref="ViewBoxHeightProperty"/>
		public double ViewBoxHeight
		{
			get
			{
				return (double)this.GetValue(XamIcon.ViewBoxHeightProperty);
			}
			set
			{
				this.SetValue(XamIcon.ViewBoxHeightProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'ViewBoxLeft' dependency property
		/// </summary>

        public static readonly DependencyProperty ViewBoxLeftProperty =
            IU.Register("ViewBoxLeft", typeof(double), typeof(XamIcon), Double.NaN,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.ViewBoxLeft = (double)v, "ViewBoxLeft"));

		/// <summary>
		/// Returns or sets the value of the 'ViewBoxLeft' dependency property.
		/// </summary>
		/// <seealso cref="ViewBoxLeftProperty"/>
		public double ViewBoxLeft
		{
			get
			{
				return (double)this.GetValue(XamIcon.ViewBoxLeftProperty);
			}
			set
			{
				this.SetValue(XamIcon.ViewBoxLeftProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'ViewBoxTop' dependency property
		/// </summary>

        public static readonly DependencyProperty ViewBoxTopProperty =
            IU.Register("ViewBoxTop", typeof(double), typeof(XamIcon), Double.NaN,
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.ViewBoxTop = (double)v, "ViewBoxTop"));

		/// <summary>
		/// Returns or sets the value of the 'ViewBoxTop' dependency property.
		/// </summary>
		/// <seealso cref="ViewBoxTopProperty"/>
		public double ViewBoxTop
		{
			get
			{
				return (double)this.GetValue(XamIcon.ViewBoxTopProperty);
			}
			set
			{
				this.SetValue(XamIcon.ViewBoxTopProperty, value);
			}
		}


		/// <summary>
		/// Identifies the 'ViewBoxWidth' dependency property
		/// </summary>

        public static readonly DependencyProperty ViewBoxWidthProperty =
            IU.Register("ViewBoxWidth", typeof(double), typeof(XamIcon), Double.NaN, 
                (d,e) => SetInnerProperty((XamIcon)d, e.NewValue, (c,v) => c._implementation.ViewBoxWidth = (double)v, "ViewBoxWidth"));

		/// <summary>
		/// Returns or sets the value of the 'ViewBoxWidth' dependency property.
		/// </summary>
		/// <seealso cref="ViewBoxWidthProperty"/>
		public double ViewBoxWidth
		{
			get
			{
				return (double)this.GetValue(XamIcon.ViewBoxWidthProperty);
			}
			set
			{
				this.SetValue(XamIcon.ViewBoxWidthProperty, value);
			}
		}

		#endregion //Public
		#region Internal


        /// <summary>
        /// Set by OnApplyTemplate, and null before then.
        /// </summary>
        internal ContentControl RootContent { get; set; }


        #endregion //Internal
        #endregion //Properties
	}
}
