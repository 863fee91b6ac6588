/*
 * A WPF ContentControl that wraps an inner ColorEditorPanel implementation object and keeps nine
 * dependency properties in sync with it in both directions. When a dependency property changes,
 * its callback pushes the value into the implementation through SetInnerProperty. SetInnerProperty
 * marks the property name, so the implementation's PropertyChanged echo for that same name is
 * ignored. Other implementation changes are copied back with SetCurrentValue and raised again as
 * this control's PropertyChanged. ValueChanged and ValueChanging subscribe to the implementation
 * only while this control has handlers, and convert the event args to external objects. The
 * implementation draws into a Grid created at construction, which OnApplyTemplate places into the
 * template's PART_CONTENT.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Controls.Theming.Implementation;
using Infragistics.Controls.Theming;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls;
using Infragistics.Controls.Inputs;
using Infragistics.Collections;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// A ColorEditor class.
	/// </summary>
	public class XamColorEditorPanel
		: System.Windows.Controls.ContentControl, System.ComponentModel.INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
	{
		#region Members
		/// <summary>
		/// The object that holds the editor's real state and behaviour; it is assigned once in the
		/// constructor, and every property, event and lifecycle call here forwards to it.
		/// </summary>
		internal readonly Infragistics.Controls.Inputs.Implementation.ColorEditorPanel _implementation;
		/// <summary>
		/// Container handed to the implementation in OnCreateImplementation; because it is created
		/// at construction, it already exists whenever OnApplyTemplate later hosts it.
		/// </summary>
		private Grid _contentGrid;
		#endregion // Members

		#region Constructor

		#region Public

		/// <summary>
		/// Creates a new instance of <type>XamColorEditorPanel</type>
		/// </summary>
		public XamColorEditorPanel() :
			this( new Infragistics.Controls.Inputs.Implementation.ColorEditorPanel() )
		{
		}
		#endregion // Public

		#region Internal

		/// <summary>
		/// Creates a new instance of <type>XamColorEditorPanel</type>
		/// </summary>
		internal XamColorEditorPanel( Infragistics.Controls.Inputs.Implementation.ColorEditorPanel impl)
		{
			// The assignment must come first, because every later step, including
			// OnCreateImplementation, reaches the implementation through this field.
			this._implementation = impl;
			// Links the implementation back to this wrapper; the
			// IWidgetExternalObject.InternalObject property at the end of the class gives the
			// reverse link.
			_implementation.ExternalObject = this;

			INotifyPropertyChanged inpc = _implementation;
			if ( inpc != null )
			{
				// From here on, every property change the implementation reports passes through
				// OnImplementation_PropertyChangedImpl, which filters echoes before copying values
				// back.
				inpc.PropertyChanged += new PropertyChangedEventHandler( OnImplementation_PropertyChangedImpl );
			}

			// Runs last, so that the field and the PropertyChanged subscription are already in
			// place when the implementation receives its container.
			this.OnCreateImplementation();

		}
		#endregion // Internal
		#endregion // Constructor

		#region Dependency Properties

		/// <summary>
		/// Identifies the <see cref="BackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BackgroundColorProperty = Infragistics.DependencyPropertyUtilities.Register("BackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(0, 255, 255, 255), new PropertyChangedCallback((d, e) =>
		{
			// Each callback pushes the new value into the implementation under the property's own
			// name, so that the implementation's echo is dropped. The default brush has alpha 0,
			// so the background starts fully transparent.
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.BackgroundColor = (System.Windows.Media.Brush)v, "BackgroundColor");
		}));

		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty = Infragistics.DependencyPropertyUtilities.Register("BaseTheme", typeof(Infragistics.Controls.Theming.Implementation.BaseControlTheme), typeof(XamColorEditorPanel), Infragistics.Controls.Theming.Implementation.BaseControlTheme.MaterialLight, new PropertyChangedCallback((d, e) =>
		{
			// The cast is sound because the registration declares the property type as
			// BaseControlTheme; the default theme is MaterialLight.
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (Infragistics.Controls.Theming.Implementation.BaseControlTheme)v, "BaseTheme");
		}));

		/// <summary>
		/// Identifies the <see cref="Density"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DensityProperty = Infragistics.DependencyPropertyUtilities.Register("Density", typeof(Infragistics.Controls.Theming.Implementation.ControlDisplayDensity), typeof(XamColorEditorPanel), Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact, new PropertyChangedCallback((d, e) =>
		{
			// Density defaults to Compact, and is forwarded in the same way as the brush
			// properties.
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.Density = (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)v, "Density");
		}));

		/// <summary>
		/// Identifies the <see cref="FocusColorBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusColorBorderColorProperty = Infragistics.DependencyPropertyUtilities.Register("FocusColorBorderColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(76, 33, 150, 243), new PropertyChangedCallback((d, e) =>
		{
			// The default alpha of 76 out of 255 makes this border brush partly transparent, while
			// the other brush defaults shown use alpha 255.
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.FocusColorBorderColor = (System.Windows.Media.Brush)v, "FocusColorBorderColor");
		}));

		/// <summary>
		/// Identifies the <see cref="HoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty HoverBackgroundColorProperty = Infragistics.DependencyPropertyUtilities.Register("HoverBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(50, 186, 191, 199), new PropertyChangedCallback((d, e) =>
		{
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.HoverBackgroundColor = (System.Windows.Media.Brush)v, "HoverBackgroundColor");
		}));

		/// <summary>
		/// Identifies the <see cref="SelectedColorBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedColorBorderColorProperty = Infragistics.DependencyPropertyUtilities.Register("SelectedColorBorderColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(255, 33, 150, 243), new PropertyChangedCallback((d, e) =>
		{
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.SelectedColorBorderColor = (System.Windows.Media.Brush)v, "SelectedColorBorderColor");
		}));

		/// <summary>
		/// Identifies the <see cref="SelectedFocusDateBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedFocusDateBackgroundColorProperty = Infragistics.DependencyPropertyUtilities.Register("SelectedFocusDateBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(255, 21, 112, 184), new PropertyChangedCallback((d, e) =>
		{
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.SelectedFocusDateBackgroundColor = (System.Windows.Media.Brush)v, "SelectedFocusDateBackgroundColor");
		}));

		/// <summary>
		/// Identifies the <see cref="TextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TextColorProperty = Infragistics.DependencyPropertyUtilities.Register("TextColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(255, 24, 29, 31), new PropertyChangedCallback((d, e) =>
		{
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.TextColor = (System.Windows.Media.Brush)v, "TextColor");
		}));

		/// <summary>
		/// Identifies the <see cref="Value"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ValueProperty = Infragistics.DependencyPropertyUtilities.Register("Value", typeof(System.Windows.Media.Brush), typeof(XamColorEditorPanel), Infragistics.BrushUtil.FromArgb(255, 0, 0, 255), new PropertyChangedCallback((d, e) =>
		{
			// When a consumer sets Value on this control, the implementation's "Value" echo is
			// suppressed. In that case the change reaches listeners through the dependency
			// property system, not through this control's PropertyChanged.
			SetInnerProperty((XamColorEditorPanel)d, e.NewValue, (c, v) => c.Implementation.Value = (System.Windows.Media.Brush)v, "Value");
		}));

		#endregion // Dependency Properties

		#region Properties

		#region Public

		/// <summary>
		/// Returns/Sets the BackgroundColor property
		/// </summary>
		public System.Windows.Media.Brush BackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(BackgroundColorProperty);
			}
			set
			{
				this.SetValue(BackgroundColorProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the BaseTheme property
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(BaseThemeProperty);
			}
			set
			{
				this.SetValue(BaseThemeProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the Density property
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(DensityProperty);
			}
			set
			{
				this.SetValue(DensityProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the FocusColorBorderColor property
		/// </summary>
		public System.Windows.Media.Brush FocusColorBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(FocusColorBorderColorProperty);
			}
			set
			{
				this.SetValue(FocusColorBorderColorProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the HoverBackgroundColor property
		/// </summary>
		public System.Windows.Media.Brush HoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(HoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(HoverBackgroundColorProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the SelectedColorBorderColor property
		/// </summary>
		public System.Windows.Media.Brush SelectedColorBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(SelectedColorBorderColorProperty);
			}
			set
			{
				this.SetValue(SelectedColorBorderColorProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the SelectedFocusDateBackgroundColor property
		/// </summary>
		public System.Windows.Media.Brush SelectedFocusDateBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(SelectedFocusDateBackgroundColorProperty);
			}
			set
			{
				this.SetValue(SelectedFocusDateBackgroundColorProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the TextColor property
		/// </summary>
		public System.Windows.Media.Brush TextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(TextColorProperty);
			}
			set
			{
				this.SetValue(TextColorProperty, value);
			}
		}

		/// <summary>
		/// Returns/Sets the Value property
		/// </summary>
		public System.Windows.Media.Brush Value
		{
			// The getter reads the dependency property, not the implementation; the two agree
			// because each side copies changes into the other.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ValueProperty);
			}
			set
			{
				this.SetValue(ValueProperty, value);
			}
		}
		#endregion // Public

		#region Internal

		/// <summary>
		/// The only access path other members use to reach the implementation.
		/// </summary>
		internal Infragistics.Controls.Inputs.Implementation.ColorEditorPanel Implementation { get { return this._implementation; } }

		#endregion // Internal

		#endregion // Properties

		#region Methods

		#region Private

		private void OnCreateImplementation()
		{
			// Makes WPF look up the default style, and so the template containing PART_CONTENT, by
			// this exact type.
			this.DefaultStyleKey = typeof(XamColorEditorPanel);
			// Size and load notifications are forwarded to the implementation by the handlers in
			// the Events region.
			this.SizeChanged += new SizeChangedEventHandler( XamInput_SizeChanged );
			this.Loaded += new RoutedEventHandler( XamColorEditorPanel_Loaded );
			this._contentGrid = new Grid();
			// Gives the implementation the Grid to build its visuals in before any template
			// exists.
			this.Implementation.ProvideContainer( this._contentGrid );
		}

		#endregion // Private

		#endregion // Methods

		#region Events

		#region INotifyPropertyChanged Implementation

		/// <summary>
		/// Holds the name of the property currently being pushed into the implementation, or null
		/// when no push is in progress; SetInnerProperty sets it and restores it.
		/// </summary>
		protected string _innerPropertyBeingSet;
		private PropertyChangedEventHandler _propertyChanged;

		/// <summary>
		/// Filters out the implementation's notification for the property this control is itself
		/// setting, so the value is not copied straight back.
		/// </summary>
		private void OnImplementation_PropertyChangedImpl( object sender, PropertyChangedEventArgs e )
		{
			// For example, setting TextColor marks "TextColor", so the implementation's
			// "TextColor" event returns here. A "Value" event raised during that same setter still
			// passes through.
			if ( _innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet )
			{
				return;
			}
			OnImplementation_PropertyChanged( e.PropertyName );
		}

		/// <summary>
		/// Copies the implementation's value into the matching dependency property, then raises
		/// this control's PropertyChanged. A null or empty name is treated as "everything changed".
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged( string propertyName )
		{
			if (String.IsNullOrEmpty(propertyName))
            {
				// SetCurrentValue changes the effective value without replacing a local value or
				// binding. WPF still runs the property's changed callback when the value differs,
				// which writes the same value back into the implementation under its name.
				this.SetCurrentValue(XamColorEditorPanel.BackgroundColorProperty, this.Implementation.BackgroundColor);
				this.SetCurrentValue(XamColorEditorPanel.BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(XamColorEditorPanel.DensityProperty, this.Implementation.Density);
				this.SetCurrentValue(XamColorEditorPanel.FocusColorBorderColorProperty, this.Implementation.FocusColorBorderColor);
				this.SetCurrentValue(XamColorEditorPanel.HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
				this.SetCurrentValue(XamColorEditorPanel.SelectedColorBorderColorProperty, this.Implementation.SelectedColorBorderColor);
				this.SetCurrentValue(XamColorEditorPanel.SelectedFocusDateBackgroundColorProperty, this.Implementation.SelectedFocusDateBackgroundColor);
				this.SetCurrentValue(XamColorEditorPanel.TextColorProperty, this.Implementation.TextColor);
				this.SetCurrentValue(XamColorEditorPanel.ValueProperty, this.Implementation.Value);
			}
			else
			{
				// Names not listed here leave every dependency property untouched.
				switch (propertyName)
				{
					case "BackgroundColor":
						this.SetCurrentValue(XamColorEditorPanel.BackgroundColorProperty, this.Implementation.BackgroundColor);
						break;
					case "BaseTheme":
						this.SetCurrentValue(XamColorEditorPanel.BaseThemeProperty, this.Implementation.BaseTheme);
						break;
					case "Density":
						this.SetCurrentValue(XamColorEditorPanel.DensityProperty, this.Implementation.Density);
						break;
					case "FocusColorBorderColor":
						this.SetCurrentValue(XamColorEditorPanel.FocusColorBorderColorProperty, this.Implementation.FocusColorBorderColor);
						break;
					case "HoverBackgroundColor":
						this.SetCurrentValue(XamColorEditorPanel.HoverBackgroundColorProperty, this.Implementation.HoverBackgroundColor);
						break;
					case "SelectedColorBorderColor":
						this.SetCurrentValue(XamColorEditorPanel.SelectedColorBorderColorProperty, this.Implementation.SelectedColorBorderColor);
						break;
					case "SelectedFocusDateBackgroundColor":
						this.SetCurrentValue(XamColorEditorPanel.SelectedFocusDateBackgroundColorProperty, this.Implementation.SelectedFocusDateBackgroundColor);
						break;
					case "TextColor":
						this.SetCurrentValue(XamColorEditorPanel.TextColorProperty, this.Implementation.TextColor);
						break;
					case "Value":
						this.SetCurrentValue(XamColorEditorPanel.ValueProperty, this.Implementation.Value);
						break;
				}
			}
			// Raised only after the dependency property has been updated, so listeners that read
			// the CLR property see the new value.
			if (String.IsNullOrEmpty(propertyName))
            {
				// An empty name tells PropertyChanged listeners that all properties may have
				// changed, matching the full copy above.
				this.OnPropertyChanged("");
			}
			else
			{
				// Only the nine mirrored names are raised again; any other implementation property
				// name produces no event on this control.
				switch (propertyName)
				{
					case "BackgroundColor":
					case "BaseTheme":
					case "TextColor":
					case "Density":
					case "FocusColorBorderColor":
					case "HoverBackgroundColor":
					case "SelectedColorBorderColor":
					case "SelectedFocusDateBackgroundColor":
					case "Value":
						this.OnPropertyChanged(propertyName);
						break;
				}
			}
		}

		/// <summary>
		/// Runs the setter with the property name marked, and restores the previous marker in the
		/// finally block. Restoring the old value handles nesting: if pushing "Value" causes a push
		/// of "TextColor", the marker returns to "Value" afterwards. The finally block also clears
		/// the marker when the setter throws.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, String propertyName)
		where T : XamColorEditorPanel
		{
			String old = ((XamColorEditorPanel)d)._innerPropertyBeingSet;
			((XamColorEditorPanel)d)._innerPropertyBeingSet = propertyName;
			try
			{
				setter(d, newValue);
			}
			finally
			{
				((XamColorEditorPanel)d)._innerPropertyBeingSet = old;
			}
		}

		/// <summary>
		/// Raises the <see cref="PropertyChanged"/> event.
		/// </summary>
		protected virtual void OnPropertyChanged( string propertyName )
		{
			// Copying the delegate to a local first means an unsubscribe between the null check
			// and the call cannot leave a null to invoke.
			var h = _propertyChanged;
			if ( h != null )
			{
				h( this, new PropertyChangedEventArgs( propertyName ) );
			}
		}

		/// <summary>
		/// Raised when a property value has changed.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			// Handlers are kept in a private delegate field, so OnPropertyChanged can invoke them
			// directly.
			add
			{
                this._propertyChanged += value;
			}
			remove
			{
                this._propertyChanged -= value;
			}
		}
		#endregion // INotifyPropertyChanged Implementation

		#region ValueChanged Event
		/// <summary>
		/// Handlers for ValueChanged. While this field is non-null, this control is subscribed to
		/// the implementation's ValueChanged.
		/// </summary>
		private ColorEditorPanelSelectedValueChanged _valueChanged;

		// Converts the event.
		private void OnValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
		{
			// Converts the implementation's event args into the public args type before raising
			// the event; the cast expects ToExternalObject to return that type.
			OnValueChanged((ColorEditorPanelSelectedValueChangedEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));		
		}
		/// <summary>
		/// Raises the <see cref="ValueChanged"/> event.
		/// </summary>
		protected virtual void OnValueChanged( ColorEditorPanelSelectedValueChangedEventArgs e )
		{
			var h = _valueChanged;
			if ( h != null )
			{
				h( this, e );
			}
		}

		/// <summary>
		/// Raised when the value of the color has changed.
		/// </summary>
		public event ColorEditorPanelSelectedValueChanged ValueChanged
		{
			// Subscribes to the implementation only when the handler list goes from empty to
			// non-empty. The first add subscribes and a second add does not, so the forwarding
			// handler is attached only once.
			add
			{
				var oldHandler = this._valueChanged;
                this._valueChanged += value;
                if (this._valueChanged != null && oldHandler == null)
                {
                    this.Implementation.ValueChanged
                  += new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChanged(OnValueChanged);
                }
			}
			remove
			{
                // Unsubscribes only when the last handler is removed; until then the forwarding
                // subscription stays in place.
                var oldHandler = this._valueChanged;
                this._valueChanged -= value;
                if (this._valueChanged == null && oldHandler != null)
                {
                    // A new delegate for the same method and target compares equal to the one
                    // added earlier, so this removal detaches it.
                    this.Implementation.ValueChanged
                  -= new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChanged(OnValueChanged);
                }
			}
		}
		#endregion // ValueChanged Event

		#region ValueChanging Event
		/// <summary>
		/// Handlers for ValueChanging, managed with the same subscribe-when-first,
		/// unsubscribe-when-last pattern as ValueChanged.
		/// </summary>
		private ColorEditorPanelSelectedValueChanged _valueChanging;

		// Converts the event.
		private void OnValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
		{
			// Converts the implementation's event args into the public args type, as
			// OnValueChanged does.
			OnValueChanging((ColorEditorPanelSelectedValueChangedEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));		
		}
		/// <summary>
		/// Raises the <see cref="ValueChanging"/> event.
		/// </summary>
		protected virtual void OnValueChanging( ColorEditorPanelSelectedValueChangedEventArgs e )
		{
			var h = _valueChanging;
			if ( h != null )
			{
				h( this, e );
			}
		}

		/// <summary>
		/// Raised when the value of the color is changing.
		/// </summary>
		public event ColorEditorPanelSelectedValueChanged ValueChanging
		{
			add
			{
				var oldHandler = this._valueChanging;
                this._valueChanging += value;
                // The condition is true only on the empty-to-non-empty transition, which keeps the
                // implementation subscription single.
                if (this._valueChanging != null && oldHandler == null)
                {
                    this.Implementation.ValueChanging
                  += new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChanged(OnValueChanging);
                }
			}
			remove
			{
                var oldHandler = this._valueChanging;
                this._valueChanging -= value;
                // The implementation subscription ends only when no handlers remain.
                if (this._valueChanging == null && oldHandler != null)
                {
                    this.Implementation.ValueChanging
                  -= new Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChanged(OnValueChanging);
                }
			}
		}
		#endregion // ValueChanging Event

		#region Loaded Event Handler

		/// <summary>
		/// WPF can raise Loaded again when the control re-enters a visual tree, so the
		/// implementation's OnLoaded may run more than once.
		/// </summary>
		private void XamColorEditorPanel_Loaded( object sender, RoutedEventArgs e )
		{
			this.Implementation.OnLoaded( );
		}
		#endregion // Loaded Event Handler

		#region SizeChanged Event Handler

		private void XamInput_SizeChanged( object sender, SizeChangedEventArgs e )
		{
			// Passes only the new size on to the implementation's View; the old size in the event
			// args is not forwarded.
			this.Implementation.View.NotifySizeChanged( e.NewSize );
		}

		#endregion // SizeChanged Event Handler

		#endregion // Events

		#region Base class overrides

		#region OnApplyTemplate
		/// <summary>
		/// Called when a new template is applied to the <see cref="T:System.Windows.Controls.Control"/>.
		/// </summary>
		public override void OnApplyTemplate( )
		{
			base.OnApplyTemplate( );

			// Detaches the Grid from the previous template part first: a WPF element can have only
			// one parent, so hosting it in the new part would fail while the old part still holds
			// it.
			if (this.RootContent != null)
				this.RootContent.Content = null;
			// The template must supply a ContentControl named PART_CONTENT, since the next line
			// uses the result without a null check.
			this.RootContent = GetTemplateChild("PART_CONTENT") as ContentControl;

			this.RootContent.Content = this._contentGrid;
		}

		/// <summary>
		/// The template part currently hosting the Grid, kept so that a later template change can
		/// detach the Grid from it.
		/// </summary>
		internal ContentControl RootContent { get; set; }
		#endregion // OnApplyTemplate

		#endregion // Base class overrides


		#region IWidgetExternalObject

		/// <summary>
		/// Exposes the implementation as the internal counterpart of this wrapper, the reverse of
		/// the ExternalObject link set in the constructor.
		/// </summary>
		object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject => Implementation;

		#endregion

	}
}
