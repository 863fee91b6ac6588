namespace Infragistics.Controls.Inputs
{
	using System;
	using System.Windows;
	using Infragistics.Controls.Inputs.Implementation;
	using System.ComponentModel;
	using System.Windows.Controls;
	
	/// <summary>
	/// Represents a control that supports color editing experience.
	/// </summary>
	public class XamColorEditorPanel : System.Windows.Controls.ContentControl, INotifyPropertyChanged
#if !SILVERLIGHT
, System.Runtime.CompilerServices.IWidgetExternalObject
#endif
 {
		internal readonly Implementation.ColorEditorPanel _implementation;
		
		/// <summary>
		/// Identifies the <see cref="Value"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty ValueProperty = Infragistics.DependencyPropertyUtilities.Register("Value",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)255, (byte)0, (byte)0, (byte)255),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.Value = (System.Windows.Media.Brush)v; },
					"Value");
			});
			
		/// <summary>
		/// Identifies the <see cref="BackgroundColor"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty BackgroundColorProperty = Infragistics.DependencyPropertyUtilities.Register("BackgroundColor",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)0, (byte)255, (byte)255, (byte)255),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.BackgroundColor = (System.Windows.Media.Brush)v; },
					"BackgroundColor");
			});
			
		/// <summary>
		/// Identifies the <see cref="TextColor"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty TextColorProperty = Infragistics.DependencyPropertyUtilities.Register("TextColor",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)255, (byte)24, (byte)29, (byte)31),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.TextColor = (System.Windows.Media.Brush)v; },
					"TextColor");
			});
			
		/// <summary>
		/// Identifies the <see cref="SelectedFocusDateBackgroundColor"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty SelectedFocusDateBackgroundColorProperty = Infragistics.DependencyPropertyUtilities.Register("SelectedFocusDateBackgroundColor",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)255, (byte)21, (byte)112, (byte)184),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.SelectedFocusDateBackgroundColor = (System.Windows.Media.Brush)v; },
					"SelectedFocusDateBackgroundColor");
			});
			
		/// <summary>
		/// Identifies the <see cref="HoverBackgroundColor"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty HoverBackgroundColorProperty = Infragistics.DependencyPropertyUtilities.Register("HoverBackgroundColor",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)50, (byte)186, (byte)191, (byte)199),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.HoverBackgroundColor = (System.Windows.Media.Brush)v; },
					"HoverBackgroundColor");
			});
			
		/// <summary>
		/// Identifies the <see cref="SelectedColorBorderColor"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty SelectedColorBorderColorProperty = Infragistics.DependencyPropertyUtilities.Register("SelectedColorBorderColor",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)255, (byte)33, (byte)150, (byte)243),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.SelectedColorBorderColor = (System.Windows.Media.Brush)v; },
					"SelectedColorBorderColor");
			});
			
		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty BaseThemeProperty = Infragistics.DependencyPropertyUtilities.Register("BaseTheme",
			typeof(Infragistics.Controls.Theming.Implementation.BaseControlTheme), 
			typeof(XamColorEditorPanel),
			Infragistics.Controls.Theming.Implementation.BaseControlTheme.Light,
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.BaseTheme = (Infragistics.Controls.Theming.Implementation.BaseControlTheme)v; },
					"BaseTheme");
			});
			
		/// <summary>
		/// Identifies the <see cref="Density"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty DensityProperty = Infragistics.DependencyPropertyUtilities.Register("Density",
			typeof(Infragistics.Controls.Theming.Implementation.ControlDisplayDensity), 
			typeof(XamColorEditorPanel),
			Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact,
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.Density = (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)v; },
					"Density");
			});
			
		/// <summary>
		/// Identifies the <see cref="FocusColorBorderColor"/> property
		/// </summary>
		public static readonly System.Windows.DependencyProperty FocusColorBorderColorProperty = Infragistics.DependencyPropertyUtilities.Register("FocusColorBorderColor",
			typeof(System.Windows.Media.Brush), 
			typeof(XamColorEditorPanel),
			Infragistics.BrushUtil.FromArgb((byte)76, (byte)33, (byte)150, (byte)243),
			delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
			{
				XamColorEditorPanel.SetInnerProperty<XamColorEditorPanel>(
					(XamColorEditorPanel)d,
					e.NewValue,
					delegate(XamColorEditorPanel c, object v) { c.Implementation.FocusColorBorderColor = (System.Windows.Media.Brush)v; },
					"FocusColorBorderColor");
			});
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		private ColorEditorPanelSelectedValueChanged _valueChanged;
		private ColorEditorPanelSelectedValueChanged _valueChanging;
		private System.Windows.Controls.Grid _contentGrid;
		
		/// <summary>
		/// Initializes a new instance of the <see cref="XamColorEditorPanel"/> class.
		/// </summary>
		public XamColorEditorPanel() : this(new Implementation.ColorEditorPanel())
		{}
		
		internal XamColorEditorPanel(Implementation.ColorEditorPanel impl)
		{
			this._implementation = impl;
			this._implementation.ExternalObject = this;
			INotifyPropertyChanged inpc = this._implementation as INotifyPropertyChanged;
			if (inpc != null)
			{
				inpc.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
			}
			
			this.OnCreateImplementation();
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="BackgroundColor"/> property.
		/// </summary>
		public System.Windows.Media.Brush BackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.BackgroundColorProperty); }
			set { this.SetValue(XamColorEditorPanel.BackgroundColorProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="TextColor"/> property.
		/// </summary>
		public System.Windows.Media.Brush TextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.TextColorProperty); }
			set { this.SetValue(XamColorEditorPanel.TextColorProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="SelectedFocusDateBackgroundColor"/> property.
		/// </summary>
		public System.Windows.Media.Brush SelectedFocusDateBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.SelectedFocusDateBackgroundColorProperty); }
			set { this.SetValue(XamColorEditorPanel.SelectedFocusDateBackgroundColorProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="HoverBackgroundColor"/> property.
		/// </summary>
		public System.Windows.Media.Brush HoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.HoverBackgroundColorProperty); }
			set { this.SetValue(XamColorEditorPanel.HoverBackgroundColorProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="SelectedColorBorderColor"/> property.
		/// </summary>
		public System.Windows.Media.Brush SelectedColorBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.SelectedColorBorderColorProperty); }
			set { this.SetValue(XamColorEditorPanel.SelectedColorBorderColorProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="BaseTheme"/> property.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get { return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(XamColorEditorPanel.BaseThemeProperty); }
			set { this.SetValue(XamColorEditorPanel.BaseThemeProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="Density"/> property.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get { return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(XamColorEditorPanel.DensityProperty); }
			set { this.SetValue(XamColorEditorPanel.DensityProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="FocusColorBorderColor"/> property.
		/// </summary>
		public System.Windows.Media.Brush FocusColorBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.FocusColorBorderColorProperty); }
			set { this.SetValue(XamColorEditorPanel.FocusColorBorderColorProperty, value); }
		}
		
		/// <summary>
		/// Gets or sets the value of the <see cref="Value"/> property.
		/// </summary>
		public System.Windows.Media.Brush Value
		{
			get { return (System.Windows.Media.Brush)this.GetValue(XamColorEditorPanel.ValueProperty); }
			set { this.SetValue(XamColorEditorPanel.ValueProperty, value); }
		}
		
		private void OnCreateImplementation()
		{
			this.DefaultStyleKey = typeof(XamColorEditorPanel);
			this.SizeChanged += this.XamInput_SizeChanged;
			this.Loaded += this.XamColorEditorPanel_Loaded;
			
			this._contentGrid = new Grid();
			this._implementation.ProvideContainer(this._contentGrid);
		}
		
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// _innerPropertyBeingSet = e.PropertyName - means that we are just reacting to the fact
			// that the impl's value has changed because we have set it from XamColorEditorPanel
			if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
				return;
			
			this.OnImplementation_PropertyChanged(e.PropertyName);
		}
		
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// unlikely but just in case
			if (string.IsNullOrEmpty(propertyName))
			{
				this.SetCurrentValue(XamColorEditorPanel.BackgroundColorProperty, this._implementation.BackgroundColor);
				this.SetCurrentValue(XamColorEditorPanel.BaseThemeProperty, this._implementation.BaseTheme);
				this.SetCurrentValue(XamColorEditorPanel.DensityProperty, this._implementation.Density);
				this.SetCurrentValue(XamColorEditorPanel.FocusColorBorderColorProperty, this._implementation.FocusColorBorderColor);
				this.SetCurrentValue(XamColorEditorPanel.HoverBackgroundColorProperty, this._implementation.HoverBackgroundColor);
				this.SetCurrentValue(XamColorEditorPanel.SelectedColorBorderColorProperty, this._implementation.SelectedColorBorderColor);
				this.SetCurrentValue(XamColorEditorPanel.SelectedFocusDateBackgroundColorProperty, this._implementation.SelectedFocusDateBackgroundColor);
				this.SetCurrentValue(XamColorEditorPanel.TextColorProperty, this._implementation.TextColor);
				this.SetCurrentValue(XamColorEditorPanel.ValueProperty, this._implementation.Value);
			}
			else switch (propertyName)
			{
				case "BackgroundColor":
					this.SetCurrentValue(XamColorEditorPanel.BackgroundColorProperty, this._implementation.BackgroundColor);
					break;
				case "BaseTheme":
					this.SetCurrentValue(XamColorEditorPanel.BaseThemeProperty, this._implementation.BaseTheme);
					break;
				case "Density":
					this.SetCurrentValue(XamColorEditorPanel.DensityProperty, this._implementation.Density);
					break;
				case "FocusColorBorderColor":
					this.SetCurrentValue(XamColorEditorPanel.FocusColorBorderColorProperty, this._implementation.FocusColorBorderColor);
					break;
				case "HoverBackgroundColor":
					this.SetCurrentValue(XamColorEditorPanel.HoverBackgroundColorProperty, this._implementation.HoverBackgroundColor);
					break;
				case "SelectedColorBorderColor":
					this.SetCurrentValue(XamColorEditorPanel.SelectedColorBorderColorProperty, this._implementation.SelectedColorBorderColor);
					break;
				case "SelectedFocusDateBackgroundColor":
					this.SetCurrentValue(XamColorEditorPanel.SelectedFocusDateBackgroundColorProperty, this._implementation.SelectedFocusDateBackgroundColor);
					break;
				case "TextColor":
					this.SetCurrentValue(XamColorEditorPanel.TextColorProperty, this._implementation.TextColor);
					break;
				case "Value":
					this.SetCurrentValue(XamColorEditorPanel.ValueProperty, this._implementation.Value);
					break;
			}

			if (string.IsNullOrEmpty(propertyName))
				this.OnPropertyChanged(string.Empty);
			else switch (propertyName)
			{
				case "BackgroundColor":
				case "BaseTheme":
				case "Density":
				case "FocusColorBorderColor":
				case "HoverBackgroundColor":
				case "SelectedColorBorderColor":
				case "SelectedFocusDateBackgroundColor":
				case "TextColor":
				case "Value":
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
			
		#region SetInnerProperty
		
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamColorEditorPanel
		{
			string old = d._innerPropertyBeingSet;
			
			d._innerPropertyBeingSet = propertyName;
			
			try
			{
				setter(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = old;
			}
		}
		
		#endregion
		
		#region INWD
		
		/// <summary>
		/// Name of the inner property that is currently being set.
		/// </summary>
		protected string _innerPropertyBeingSet;
		/// <summary>
		/// Raises the <see cref="INotifyPropertyChanged.PropertyChanged"/> event.
		/// </summary>
		/// <param name="propertyName">The name of the changed property.</param>
		/// <seealso cref="PropertyChanged"/>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			if (null != this._propertyChanged)
			{
				this._propertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}
		/// <summary>
		/// Occurs when a property value in the object has been changed.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged
		{
			add{ this._propertyChanged += value; }
			remove{ this._propertyChanged -= value; }
		}
		
		#endregion
		private void OnValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
		{
			this.OnValueChanged((Infragistics.Controls.Inputs.ColorEditorPanelSelectedValueChangedEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}
		/// <summary>
		/// Called when the <see cref="ValueChanged"/> event is raised.
		/// </summary>
		/// <param name="e"><see cref="ColorEditorPanelSelectedValueChangedEventArgs"/> instance containing the event data.</param>
		/// <seealso cref="ValueChanged"/>
		protected virtual void OnValueChanged(ColorEditorPanelSelectedValueChangedEventArgs e)
		{
			if (this._valueChanged != null)
				this._valueChanged(this, e);
		}
		/// <summary>
		/// Occurs right after the value has been changed.
		/// </summary>
		public event ColorEditorPanelSelectedValueChanged ValueChanged
		{
			add
			{
				ColorEditorPanelSelectedValueChanged ocl = this._valueChanged;
				this._valueChanged += value;
				if (this._valueChanged != null && ocl == null)
				{
					this._implementation.ValueChanged += this.OnValueChanged;
				}
			}
			remove
			{
				ColorEditorPanelSelectedValueChanged ocl = this._valueChanged;
				this._valueChanged -= value;
				if (this._valueChanged == null && ocl != null)
				{
					this._implementation.ValueChanged -= this.OnValueChanged;
				}
			}
		}
		private void OnValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
		{
			this.OnValueChanging((Infragistics.Controls.Inputs.ColorEditorPanelSelectedValueChangedEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}
		/// <summary>
		/// Called when the <see cref="ValueChanging"/> event is raised.
		/// </summary>
		/// <param name="e"><see cref="ColorEditorPanelSelectedValueChangedEventArgs"/> instance containing the event data.</param>
		/// <seealso cref="ValueChanging"/>
		protected virtual void OnValueChanging(ColorEditorPanelSelectedValueChangedEventArgs e)
		{
			if (this._valueChanging != null)
				this._valueChanging(this, e);
		}
		/// <summary>
		/// Occurs right before the value is about to be changed.
		/// </summary>
		public event ColorEditorPanelSelectedValueChanged ValueChanging
		{
			add
			{
				ColorEditorPanelSelectedValueChanged ocl = this._valueChanging;
				this._valueChanging += value;
				if (this._valueChanging != null && ocl == null)
				{
					this._implementation.ValueChanging += this.OnValueChanging;
				}
			}
			remove
			{
				ColorEditorPanelSelectedValueChanged ocl = this._valueChanging;
				this._valueChanging -= value;
				if (this._valueChanging == null && ocl != null)
				{
					this._implementation.ValueChanging -= this.OnValueChanging;
				}
			}
		}

		#region IUIElement Members
		
		private void XamColorEditorPanel_Loaded(object sender, RoutedEventArgs e)
		{
			this._implementation.OnLoaded();
		}

		#endregion
		
		private void XamInput_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			this._implementation.View.NotifySizeChanged(e.NewSize);
		}
		
		/// <summary>
		/// See base.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			if (this.RootContent != null)
				this.RootContent.Content = null;
			this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
			this.RootContent.Content = this._contentGrid;
		}
		
		internal ContentControl RootContent { get; set; }
		
#region WidgetExternalObject
	#region IWidgetExternalObject
		
		object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}

	#endregion //IWidgetExternalObject
		
		internal Implementation.ColorEditorPanel Implementation { get { return this._implementation; } }
#endregion // WidgetExternalObject
	}
}
