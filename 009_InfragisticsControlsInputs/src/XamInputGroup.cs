using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using System.Runtime.CompilerServices;
using System.Windows.Controls;

namespace Infragistics.Controls.Inputs
{
	using System;
	using Infragistics.Controls.Inputs.Implementation;
	using Infragistics.Controls.Inputs.ExportData;
	using Infragistics;
	using Infragistics.Controls.Theming.Implementation;
	[System.Windows.Markup.ContentProperty("Inputs")]
	public class XamInputGroup : System.Windows.Controls.Control, System.ComponentModel.INotifyPropertyChanged, IWidgetExternalObject
	{
		#region Private member variables

		/// <summary>
		/// The inner model is fixed for the whole life of the control. Every dependency property
		/// forwards to it, and its change notifications are copied back onto this control.
		/// </summary>
		internal readonly InputGroup _implementation;
		/// <summary>Identifies the current value of the inner property that is set during nested call to a setter. NOTE: This can only be used when the setters are called on the UI thread!</summary>
		protected string _innerPropertyBeingSet;
		/// <summary>
		/// The backing delegates for GotFocus and LostFocus stay separate from the inner model's
		/// events. That lets the wrapper subscribe to the inner model only while it has at least
		/// one listener of its own.
		/// </summary>
		private System.EventHandler<System.EventArgs> _gotFocus;
		private System.EventHandler<System.EventArgs> _lostFocus;
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		/// <summary>
		/// The grid is created in the constructor and handed to the inner model before any template
		/// exists. It is placed into the visual tree later, in OnApplyTemplate.
		/// </summary>
		private Grid _contentGrid;
		#endregion //Private member variables

		#region Constructor

		/// <summary>
		/// Initializes an instance of the <see cref="XamInputGroup"/> class.
		/// </summary>
		public XamInputGroup() : this(new InputGroup())
		{
		}

		/// <summary>
		/// Every public construction goes through here. Tests or derived code can pass a prepared
		/// inner model, which must not be null because it is used without a check.
		/// </summary>
		internal XamInputGroup(InputGroup impl)
		{
			_implementation = impl;
			// The back-reference is set before the notification handler is attached. Any property
			// change the model raises afterwards can then already reach this wrapper.
			_implementation.ExternalObject = this;
			// The check below can only fail if an InputGroup no longer implements
			// INotifyPropertyChanged. With the current type the assignment always succeeds.
			System.ComponentModel.INotifyPropertyChanged notifier = _implementation;
			if (notifier != null)
			{
				// This is the only subscription to the inner model's PropertyChanged. All two-way
				// syncing between the model and the dependency properties flows through it.
				notifier.PropertyChanged += OnImplementation_PropertyChangedImpl;
			}
			// This runs last, so the style key, the load handlers and the container grid are set
			// up only after the inner model is connected.
			OnCreateImplementation();
		}
		#endregion //Constructor

		#region Base class overrides


		#region OnApplyTemplate

		/// <summary>
		/// Called when the template's tree has been generated.
		/// </summary>
		/// <seealso cref="System.Windows.FrameworkElement.OnApplyTemplate"/>
		public override void OnApplyTemplate()
		{
			// The base call must run first so the template parts exist before GetTemplateChild
			// looks them up.
			base.OnApplyTemplate();

			// The control template must contain an element named PART_CONTENT that is a
			// ContentControl. A wrong type makes the cast throw, and a missing part leaves
			// RootContent null for the next line.
			if (this.RootContent != null)
				this.RootContent.Content = null;
			this.RootContent = (System.Windows.Controls.ContentControl)this.GetTemplateChild("PART_CONTENT");
			// The grid was already given to the inner model as its container. Here it is only
			// placed into the template, so a template change re-parents the same grid instead of
			// creating a new one.
			this.RootContent.Content = this._contentGrid;
		}
		internal ContentControl RootContent { get; set; }
		#endregion //OnApplyTemplate

		#endregion Base class overrides

		#region Events
		/// <summary>
		/// This adapts the inner model's event signature to the protected virtual method, so
		/// derived classes can override a single entry point.
		/// </summary>
		private void OnGotFocus(object sender, System.EventArgs e)
		{
			OnGotFocus(e);
		}
		/// <summary>
		/// Occurs when the editor gets focus.
		/// </summary>
		/// <param name="e">The event args.</param>
		protected virtual void OnGotFocus(System.EventArgs e)
		{
			// The handler list is copied to a local first, so a handler removed on another thread
			// between the check and the call cannot cause a null invocation.
			var h = _gotFocus;
			if (h != null)
				h(this, e);
		}
		/// <summary>
		/// Occurs when the editor gets focus.
		/// </summary>
		public event System.EventHandler<System.EventArgs> GotFocus
		{
			// The wrapper subscribes to the inner model only when the first external handler
			// arrives. While nobody listens, the inner model holds no delegate pointing back to
			// this control.
			add
			{
				System.EventHandler<System.EventArgs> prevHandlers = _gotFocus;
				_gotFocus += value;
				// "Was empty, now not empty" is the only transition that subscribes. Adding a
				// second handler, or adding null to an empty list, never subscribes twice.
				if (_gotFocus != null && prevHandlers == null)
				{
					_implementation.GotFocus += OnGotFocus;
				}
			}
			remove
			{
				// The remove side mirrors the add side. The inner subscription is dropped only
				// when the last external handler goes, so removing a handler that was never added
				// leaves the inner subscription alone.
				System.EventHandler<System.EventArgs> prevHandlers = _gotFocus;
				_gotFocus -= value;
				// "Was not empty, now empty" is the only transition that unsubscribes. That keeps
				// this class and the inner model's subscription count balanced.
				if (_gotFocus == null && prevHandlers != null)
				{
					_implementation.GotFocus -= OnGotFocus;
				}
			}
		}
		/// <summary>
		/// This is the same adapter as for GotFocus, for the lost-focus event of the inner model.
		/// </summary>
		private void OnLostFocus(object sender, System.EventArgs e)
		{
			OnLostFocus(e);
		}
		/// <summary>
		/// Occurs when the editor loses focus.
		/// </summary>
		/// <param name="e">The event args.</param>
		protected virtual void OnLostFocus(System.EventArgs e)
		{
			// The delegate is copied locally for the same reason as in OnGotFocus.
			var h = _lostFocus;
			if (h != null)
				h(this, e);
		}
		/// <summary>
		/// Occurs when the editor loses focus.
		/// </summary>
		public event System.EventHandler<System.EventArgs> LostFocus
		{
			// The wrapper subscribes to the inner LostFocus lazily, on the first external handler,
			// following the same rule as GotFocus.
			add
			{
				System.EventHandler<System.EventArgs> prevHandlers = _lostFocus;
				_lostFocus += value;
				if (_lostFocus != null && prevHandlers == null)
				{
					// This runs once per empty-to-non-empty transition, so the inner model never
					// holds more than one copy of this handler.
					_implementation.LostFocus += OnLostFocus;
				}
			}
			remove
			{
				// Removing a handler unsubscribes from the inner model only when the external list
				// becomes empty.
				System.EventHandler<System.EventArgs> prevHandlers = _lostFocus;
				_lostFocus -= value;
				if (_lostFocus == null && prevHandlers != null)
				{
					_implementation.LostFocus -= OnLostFocus;
				}
			}
		}

		#region OnPropertyChanged

		/// <summary>
		/// Called when property value changes.
		/// </summary>
		/// <param name="propertyName">Name of the property.</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// The handler list is copied first. An empty string passed through here means "all
			// properties changed" to WPF bindings.
			var h = _propertyChanged;
			if (h != null)
				h(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Occurs when implementing class's property change.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			// Unlike the focus events, PropertyChanged is always driven from the inner model's
			// notification handler, so no lazy subscription is needed here.
			add { _propertyChanged += value; }
			remove { _propertyChanged -= value; }
		}
		#endregion

		#region OnApplyTemplate

		#region Unloaded

		/// <summary>
		/// Unloaded can fire more than once over a control's life, for example when it is moved
		/// between parents. The inner model is told it is detached each time.
		/// </summary>
		private void XamInputGroup_Unloaded(object sender, System.Windows.RoutedEventArgs e)
		{
			// This has the same effect as the public OnDetachedFromUI method, but is driven by
			// WPF's Unloaded event.
			this._implementation.OnDetachedFromUI();
		}

		#endregion //Unloaded

		#region Loaded

		/// <summary>
		/// Loaded can fire again after Unloaded. Each time, the inner model is re-attached, pairing
		/// with the detach above.
		/// </summary>
		private void XamInputGroup_Loaded(object sender, System.Windows.RoutedEventArgs e)
		{
			// This has the same effect as the public OnAttachedToUI method, but is driven by WPF's
			// Loaded event.
			this._implementation.OnAttachedToUI();
		}

		#endregion //Loaded
		#endregion //OnApplyTemplate

		#region SizeChanged

		/// <summary>
		/// The handler is attached in OnCreateImplementation and currently does no work on resize.
		/// </summary>
		private void XamInputGroup_SizeChanged(object sender, System.Windows.SizeChangedEventArgs e)
		{
		}
		#endregion //SizeChanged
		#endregion //Events

		#region Properties

		#region Implementation

		/// <summary>
		/// This is for internal callers and the IWidgetExternalObject bridge. It always returns the
		/// instance given to the constructor.
		/// </summary>
		internal InputGroup Implementation
		{
			get { return _implementation; }
		}

		/// <summary>
		/// This lets shared widget utilities go from the wrapper back to the inner model without
		/// knowing the concrete type.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}
		#endregion // Implementation

		#region ActualBackgroundColor

		/// <summary>
		/// Identifies the <see cref="ActualBackgroundColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "BackgroundColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualBackgroundColorProperty  =
			ActualBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual background color of the control. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualBackgroundColor
		{
			// The value is written only through the private key, from
			// OnImplementation_PropertyChanged. Callers outside the class can read it but never
			// set it.
			get { return (System.Windows.Media.Brush)this.GetValue(ActualBackgroundColorProperty); }
			// The private setter writes through the key because read-only dependency properties
			// reject SetValue on the public identifier.
			private set { this.SetValue(ActualBackgroundColorPropertyKey, value); }
		}
		#endregion // ActualBackgroundColor

		#region ActualBorderColor

		/// <summary>
		/// Identifies the <see cref="ActualBorderColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "BorderColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualBorderColorProperty  =
			ActualBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="BorderColor"/>. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ActualBorderColorProperty); }
			private set { this.SetValue(ActualBorderColorPropertyKey, value); }
		}
		#endregion // ActualBorderColor

		#region ActualBorderWidth

		/// <summary>
		/// Identifies the <see cref="ActualBorderWidth"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualBorderWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualBorderWidth", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "BorderWidth"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualBorderWidthProperty  =
			ActualBorderWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="BorderWidth"/>. (Read Only)
		/// </summary>
		public double ActualBorderWidth
		{
			get { return (double)this.GetValue(ActualBorderWidthProperty); }
			private set { this.SetValue(ActualBorderWidthPropertyKey, value); }
		}
		#endregion // ActualBorderWidth

		#region ActualContentPadding

		/// <summary>
		/// Identifies the <see cref="ActualContentPadding"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualContentPaddingPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualContentPadding", typeof(Thickness), typeof(XamInputGroup),
			ThemeResolver.ResolveThickness(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "ContentPadding"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualContentPadding"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualContentPaddingProperty  =
			ActualContentPaddingPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="ContentPadding"/>. (Read Only)
		/// </summary>
		public System.Windows.Thickness ActualContentPadding
		{
			get { return (System.Windows.Thickness)this.GetValue(ActualContentPaddingProperty); }
			private set { this.SetValue(ActualContentPaddingPropertyKey, value); }
		}
		#endregion // ActualContentPadding

		#region ActualCornerRadius

		/// <summary>
		/// Identifies the <see cref="ActualCornerRadius"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualCornerRadiusPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualCornerRadius", typeof(System.Windows.CornerRadius), typeof(XamInputGroup),
			ThemeResolver.ResolveCornerRadius(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "CornerRadius"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualCornerRadiusProperty  =
			ActualCornerRadiusPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="CornerRadius"/>. (Read Only)
		/// </summary>
		public System.Windows.CornerRadius ActualCornerRadius
		{
			get { return (System.Windows.CornerRadius)this.GetValue(ActualCornerRadiusProperty); }
			private set { this.SetValue(ActualCornerRadiusPropertyKey, value); }
		}
		#endregion // ActualCornerRadius

		#region ActualDensity

		/// <summary>
		/// Identifies the <see cref="ActualDensity"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualDensityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDensity", typeof(ControlDisplayDensity), typeof(XamInputGroup),
			ControlDisplayDensity.Minimal,
			null);

		/// <summary>
		/// Identifies the <see cref="ActualDensity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualDensityProperty  =
			ActualDensityPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the display density and spacing for controls.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// The <b>Compact</b>, <b>Medium</b> and <b>Comfortable</b> densities relate to the following control height and horizontal padding (rough table values):
		/// <br/>
		/// <table-custom style="width:300;">
		///	<tr>
		///		<th style="text-align:left; width:100px;">
		///		<p class="tableheader">Density</p>
		///		</th>
		///		<th style="text-align:left; width:50px;">
		///		<p class="tableheader">Height</p>
		///		</th>
		///		<th style="text-align:left; width:150px;">
		///		<p class="tableheader">Horizontal Padding</p>
		///		</th>
		///	</tr>
		///	<tr>
		///		<td><p class="body">Comfortable</p></td>
		///		<td><p class="body">32</p></td>
		///		<td><p class="body">10</p></td>
		///	</tr>
		///	<tr>
		///		<td><p class="body">Medium</p></td>
		///		<td><p class="body">28</p></td>
		///		<td><p class="body">8</p></td>
		///	</tr>
		///	<tr>
		///		<td><p class="body">Compact</p></td>
		///		<td><p class="body">24</p></td>
		///		<td><p class="body">6</p></td>
		///	</tr>
		/// </table-custom>
		/// <br/>
		/// <para class="body">
		/// Some controls have additional <b>XL</b> and <b>XS</b> sizing options, which follow a similar pattern:
		/// <br/>
		/// <table-custom style="width:300;">
		///	<tr>
		///		<th style="text-align:left; width:100px;">
		///		<p class="tableheader">Density</p>
		///		</th>
		///		<th style="text-align:left; width:50px;">
		///		<p class="tableheader">Height</p>
		///		</th>
		///		<th style="text-align:left; width:150px;">
		///		<p class="tableheader">Horizontal Padding</p>
		///		</th>
		///	</tr>
		///	<tr>
		///		<td><p class="body">XL</p></td>
		///		<td><p class="body">48</p></td>
		///		<td><p class="body">14</p></td>
		///	</tr>
		///	<tr>
		///		<td><p class="body">Large</p></td>
		///		<td><p class="body">44</p></td>
		///		<td><p class="body">12</p></td>
		///	</tr>
		///	<tr>
		///		<td><p class="body">Medium</p></td>
		///		<td><p class="body">36</p></td>
		///		<td><p class="body">10</p></td>
		///	</tr>
		///	<tr>
		///		<td><p class="body">Compact</p></td>
		///		<td><p class="body">28</p></td>
		///		<td><p class="body">6</p></td>
		///	</tr>
		///	<tr>
		///		<td><p class="body">XS</p></td>
		///		<td><p class="body">20</p></td>
		///		<td><p class="body">4</p></td>
		///	</tr>
		/// </table-custom>
		/// </para>
		/// </remarks>
		public ControlDisplayDensity ActualDensity
		{
			// The default here is Minimal, matching the Density property's default, so the two
			// agree before the inner model sends its first notification.
			get { return (ControlDisplayDensity)this.GetValue(ActualDensityProperty); }
			private set { this.SetValue(ActualDensityPropertyKey, value); }
		}
		#endregion // ActualDensity

		#region ActualFocusBorderColor

		/// <summary>
		/// Identifies the <see cref="ActualFocusBorderColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualFocusBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusBorderColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualFocusBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualFocusBorderColorProperty  =
			ActualFocusBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="FocusBorderColor"/>. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualFocusBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ActualFocusBorderColorProperty); }
			private set { this.SetValue(ActualFocusBorderColorPropertyKey, value); }
		}
		#endregion // ActualFocusBorderColor

		#region ActualFocusBorderWidth

		/// <summary>
		/// Identifies the <see cref="ActualFocusBorderWidth"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualFocusBorderWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusBorderWidth", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusBorderWidth"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualFocusBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualFocusBorderWidthProperty  =
			ActualFocusBorderWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="FocusBorderWidth"/>. (Read Only)
		/// </summary>
		public double ActualFocusBorderWidth
		{
			get { return (double)this.GetValue(ActualFocusBorderWidthProperty); }
			private set { this.SetValue(ActualFocusBorderWidthPropertyKey, value); }
		}
		#endregion // ActualFocusBorderWidth

		#region ActualFocusUnderlineColor

		/// <summary>
		/// Identifies the <see cref="ActualFocusUnderlineColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualFocusUnderlineColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusUnderlineColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualFocusUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualFocusUnderlineColorProperty  =
			ActualFocusUnderlineColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="FocusUnderlineColor"/>. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualFocusUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ActualFocusUnderlineColorProperty); }
			private set { this.SetValue(ActualFocusUnderlineColorPropertyKey, value); }
		}
		#endregion // ActualFocusUnderlineColor

		#region ActualFocusUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="ActualFocusUnderlineOpacity"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualFocusUnderlineOpacityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusUnderlineOpacity"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualFocusUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualFocusUnderlineOpacityProperty  =
			ActualFocusUnderlineOpacityPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="FocusUnderlineOpacity"/>. (Read Only)
		/// </summary>
		public double ActualFocusUnderlineOpacity
		{
			get { return (double)this.GetValue(ActualFocusUnderlineOpacityProperty); }
			private set { this.SetValue(ActualFocusUnderlineOpacityPropertyKey, value); }
		}
		#endregion // ActualFocusUnderlineOpacity

		#region ActualFocusUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="ActualFocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualFocusUnderlineRippleOpacityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualFocusUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualFocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualFocusUnderlineRippleOpacityProperty  =
			ActualFocusUnderlineRippleOpacityPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="FocusUnderlineRippleOpacity"/>. (Read Only)
		/// </summary>
		public double ActualFocusUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(ActualFocusUnderlineRippleOpacityProperty); }
			private set { this.SetValue(ActualFocusUnderlineRippleOpacityPropertyKey, value); }
		}
		#endregion // ActualFocusUnderlineRippleOpacity

		#region ActualHoverUnderlineColor

		/// <summary>
		/// Identifies the <see cref="ActualHoverUnderlineColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualHoverUnderlineColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHoverUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "HoverUnderlineColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualHoverUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualHoverUnderlineColorProperty  =
			ActualHoverUnderlineColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="HoverUnderlineColor"/>. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualHoverUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ActualHoverUnderlineColorProperty); }
			private set { this.SetValue(ActualHoverUnderlineColorPropertyKey, value); }
		}
		#endregion // ActualHoverUnderlineColor

		#region ActualHoverUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="ActualHoverUnderlineOpacity"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualHoverUnderlineOpacityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHoverUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "HoverUnderlineOpacity"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualHoverUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualHoverUnderlineOpacityProperty  =
			ActualHoverUnderlineOpacityPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="HoverUnderlineOpacity"/>. (Read Only)
		/// </summary>
		public double ActualHoverUnderlineOpacity
		{
			get { return (double)this.GetValue(ActualHoverUnderlineOpacityProperty); }
			private set { this.SetValue(ActualHoverUnderlineOpacityPropertyKey, value); }
		}
		#endregion // ActualHoverUnderlineOpacity

		#region ActualHoverUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="ActualHoverUnderlineWidth"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualHoverUnderlineWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHoverUnderlineWidth", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "HoverUnderlineWidth"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualHoverUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualHoverUnderlineWidthProperty  =
			ActualHoverUnderlineWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="HoverUnderlineWidth"/>. (Read Only)
		/// </summary>
		public double ActualHoverUnderlineWidth
		{
			get { return (double)this.GetValue(ActualHoverUnderlineWidthProperty); }
			private set { this.SetValue(ActualHoverUnderlineWidthPropertyKey, value); }
		}
		#endregion // ActualHoverUnderlineWidth

		#region ActualIsExpanded

		/// <summary>
		/// Identifies the <see cref="ActualIsExpanded"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualIsExpandedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualIsExpanded", typeof(bool), typeof(XamInputGroup),
			false,
			null);

		/// <summary>
		/// Identifies the <see cref="ActualIsExpanded"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualIsExpandedProperty  =
			ActualIsExpandedPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="IsExpanded"/>. (Read Only)
		/// </summary>
		public bool ActualIsExpanded
		{
			// The default is false, matching IsExpanded's default, until the inner model reports
			// its own value.
			get { return (bool)this.GetValue(ActualIsExpandedProperty); }
			private set { this.SetValue(ActualIsExpandedPropertyKey, value); }
		}
		#endregion // ActualIsExpanded

		#region ActualUnderlineColor

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUnderlineColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUnderlineColorProperty  =
			ActualUnderlineColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="UnderlineColor"/>. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ActualUnderlineColorProperty); }
			private set { this.SetValue(ActualUnderlineColorPropertyKey, value); }
		}
		#endregion // ActualUnderlineColor

		#region ActualUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUnderlineOpacityProperty = DependencyPropertyUtilities.Register("ActualUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineOpacity"),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// Unlike the other Actual* properties, ActualUnderlineOpacity is registered
				// read-write. A value set from outside is pushed into the inner model like any
				// other input property.
				var c = (XamInputGroup)d;
				// SetInnerProperty records the property name while the setter runs. The echo
				// notification the inner model raises for this same name is then ignored instead
				// of being written back onto this property.
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// The boxed value is unboxed to double. A value of any other type makes this cast
				// throw inside the callback.
				b._implementation.ActualUnderlineOpacity = (double)v;
				}, "ActualUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets the actual value for <see cref="UnderlineOpacity"/>.
		/// </summary>
		public double ActualUnderlineOpacity
		{
			// This reads the local value, which OnImplementation_PropertyChanged overwrites
			// through SetCurrentValue whenever the inner model recomputes it.
			get { return (double)this.GetValue(ActualUnderlineOpacityProperty); }
			// Setting this from outside goes through the change callback above, so the inner model
			// sees the new value right away.
			set { this.SetValue(ActualUnderlineOpacityProperty, value); }
		}
		#endregion // ActualUnderlineOpacity

		#region ActualUnderlineRippleColor

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineRippleColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUnderlineRippleColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineRippleColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			ThemeResolver.ResolveBrush(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineRippleColor"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineRippleColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUnderlineRippleColorProperty  =
			ActualUnderlineRippleColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="UnderlineRippleColor"/>. (Read Only)
		/// </summary>
		public System.Windows.Media.Brush ActualUnderlineRippleColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ActualUnderlineRippleColorProperty); }
			private set { this.SetValue(ActualUnderlineRippleColorPropertyKey, value); }
		}
		#endregion // ActualUnderlineRippleColor

		#region ActualUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUnderlineRippleOpacityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineRippleOpacity"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUnderlineRippleOpacityProperty  =
			ActualUnderlineRippleOpacityPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="UnderlineRippleOpacity"/>. (Read Only)
		/// </summary>
		public double ActualUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(ActualUnderlineRippleOpacityProperty); }
			private set { this.SetValue(ActualUnderlineRippleOpacityPropertyKey, value); }
		}
		#endregion // ActualUnderlineRippleOpacity

		#region ActualUnderlineRippleWidth

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineRippleWidth"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUnderlineRippleWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineRippleWidth", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineRippleWidth"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineRippleWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUnderlineRippleWidthProperty  =
			ActualUnderlineRippleWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="UnderlineRippleWidth"/>. (Read Only)
		/// </summary>
		public double ActualUnderlineRippleWidth
		{
			get { return (double)this.GetValue(ActualUnderlineRippleWidthProperty); }
			private set { this.SetValue(ActualUnderlineRippleWidthPropertyKey, value); }
		}
		#endregion // ActualUnderlineRippleWidth

		#region ActualUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineWidth"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUnderlineWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineWidth", typeof(double), typeof(XamInputGroup),
			ThemeResolver.ResolveDouble(InputGroup._initialTheme, InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineWidth"),
			null);

		/// <summary>
		/// Identifies the <see cref="ActualUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUnderlineWidthProperty  =
			ActualUnderlineWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets the actual value for <see cref="UnderlineWidth"/>. (Read Only)
		/// </summary>
		public double ActualUnderlineWidth
		{
			get { return (double)this.GetValue(ActualUnderlineWidthProperty); }
			private set { this.SetValue(ActualUnderlineWidthPropertyKey, value); }
		}
		#endregion // ActualUnderlineWidth
		#region BackgroundColor

		/// <summary>
		/// Identifies the <see cref="BackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BackgroundColorProperty = DependencyPropertyUtilities.Register("BackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// The sender is always an XamInputGroup, because the property is registered with
				// XamInputGroup as its owner type.
				var c = (XamInputGroup)d;
				// A null brush is passed through unchanged. The inner model receives null, the
				// same as this property's default.
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// The brush object is handed to the inner model as is; no copy is made here.
				b._implementation.BackgroundColor = (System.Windows.Media.Brush)v;
				}, "BackgroundColor");
				return;
			});

		/// <summary>
		/// Gets or sets the background color.
		/// </summary>
		public System.Windows.Media.Brush BackgroundColor
		{
			// The default is null, which leaves the choice of brush to the inner model and the
			// theme.
			get { return (System.Windows.Media.Brush)this.GetValue(BackgroundColorProperty); }
			set { this.SetValue(BackgroundColorProperty, value); }
		}
		#endregion // BackgroundColor

		#region BaseTheme

		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register("BaseTheme", typeof(BaseControlTheme), typeof(XamInputGroup),
			BaseControlTheme.Default,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// BaseTheme is forwarded like any other style input. Any resulting change to the
				// Actual* values comes back through the inner model's notifications.
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// Only the BaseTheme notification is suppressed during this call. Other properties
				// the model changes as a side effect, such as the Actual* values, are still copied
				// back.
				b._implementation.BaseTheme = (BaseControlTheme)v;
				}, "BaseTheme");
				return;
			});

		/// <summary>
		/// Gets or sets the base theme.
		/// </summary>
		public BaseControlTheme BaseTheme
		{
			get { return (BaseControlTheme)this.GetValue(BaseThemeProperty); }
			set { this.SetValue(BaseThemeProperty, value); }
		}
		#endregion // BaseTheme

		#region BorderColor

		/// <summary>
		/// Identifies the <see cref="BorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderColorProperty = DependencyPropertyUtilities.Register("BorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderColor = (System.Windows.Media.Brush)v;
				}, "BorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the border color.
		/// </summary>
		public System.Windows.Media.Brush BorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderColorProperty); }
			set { this.SetValue(BorderColorProperty, value); }
		}
		#endregion // BorderColor

		#region BorderTypeBackgroundColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeBackgroundColorProperty = DependencyPropertyUtilities.Register("BorderTypeBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeBackgroundColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeBackgroundColor");
				return;
			});

		/// <summary>
		/// Gets or sets the background color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeBackgroundColorProperty); }
			set { this.SetValue(BorderTypeBackgroundColorProperty, value); }
		}
		#endregion // BorderTypeBackgroundColor

		#region BorderTypeBorderColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeBorderColorProperty = DependencyPropertyUtilities.Register("BorderTypeBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeBorderColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the border color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeBorderColorProperty); }
			set { this.SetValue(BorderTypeBorderColorProperty, value); }
		}
		#endregion // BorderTypeBorderColor

		#region BorderTypeBorderWidth

		/// <summary>
		/// Identifies the <see cref="BorderTypeBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeBorderWidthProperty = DependencyPropertyUtilities.Register("BorderTypeBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// The width properties default to NaN rather than zero, so an explicit zero set by
				// a caller stays distinguishable from "never set".
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// NaN passes through to the inner model unchanged. It is not treated as zero here.
				b._implementation.BorderTypeBorderWidth = (double)v;
				}, "BorderTypeBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the border width for the border display type.
		/// </summary>
		public double BorderTypeBorderWidth
		{
			get { return (double)this.GetValue(BorderTypeBorderWidthProperty); }
			set { this.SetValue(BorderTypeBorderWidthProperty, value); }
		}
		#endregion // BorderTypeBorderWidth

		#region BorderTypeContentPadding

		/// <summary>
		/// Identifies the <see cref="BorderTypeContentPadding"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeContentPaddingProperty = DependencyPropertyUtilities.Register("BorderTypeContentPadding", typeof(Thickness), typeof(XamInputGroup),
			new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// All four sides of the default thickness are NaN, so a thickness of zeros set by
				// the caller differs from the default on every side.
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// The Thickness struct is unboxed and passed by value, so later changes to the
				// caller's copy do not reach the inner model.
				b._implementation.BorderTypeContentPadding = (Thickness)v;
				}, "BorderTypeContentPadding");
				return;
			});

		/// <summary>
		/// Gets or sets the content padding for the border display type.
		/// </summary>
		public System.Windows.Thickness BorderTypeContentPadding
		{
			get { return (System.Windows.Thickness)this.GetValue(BorderTypeContentPaddingProperty); }
			set { this.SetValue(BorderTypeContentPaddingProperty, value); }
		}
		#endregion // BorderTypeContentPadding

		#region BorderTypeCornerRadius

		/// <summary>
		/// Identifies the <see cref="BorderTypeCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeCornerRadiusProperty = DependencyPropertyUtilities.Register("BorderTypeCornerRadius", typeof(CornerRadius), typeof(XamInputGroup),
			new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// The corner radius default likewise uses NaN on all four corners, so a zero
				// radius differs from the default.
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// The CornerRadius struct is passed by value into the inner model.
				b._implementation.BorderTypeCornerRadius = (CornerRadius)v;
				}, "BorderTypeCornerRadius");
				return;
			});

		/// <summary>
		/// Gets or sets the corner radius for the border display type.
		/// </summary>
		public System.Windows.CornerRadius BorderTypeCornerRadius
		{
			get { return (System.Windows.CornerRadius)this.GetValue(BorderTypeCornerRadiusProperty); }
			set { this.SetValue(BorderTypeCornerRadiusProperty, value); }
		}
		#endregion // BorderTypeCornerRadius

		#region BorderTypeFocusBorderColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeFocusBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeFocusBorderColorProperty = DependencyPropertyUtilities.Register("BorderTypeFocusBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeFocusBorderColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeFocusBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeFocusBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeFocusBorderColorProperty); }
			set { this.SetValue(BorderTypeFocusBorderColorProperty, value); }
		}
		#endregion // BorderTypeFocusBorderColor

		#region BorderTypeFocusBorderWidth

		/// <summary>
		/// Identifies the <see cref="BorderTypeFocusBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeFocusBorderWidthProperty = DependencyPropertyUtilities.Register("BorderTypeFocusBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeFocusBorderWidth = (double)v;
				}, "BorderTypeFocusBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border width for the border display type.
		/// </summary>
		public double BorderTypeFocusBorderWidth
		{
			get { return (double)this.GetValue(BorderTypeFocusBorderWidthProperty); }
			set { this.SetValue(BorderTypeFocusBorderWidthProperty, value); }
		}
		#endregion // BorderTypeFocusBorderWidth

		#region BorderTypeFocusUnderlineColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeFocusUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeFocusUnderlineColorProperty = DependencyPropertyUtilities.Register("BorderTypeFocusUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeFocusUnderlineColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeFocusUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeFocusUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeFocusUnderlineColorProperty); }
			set { this.SetValue(BorderTypeFocusUnderlineColorProperty, value); }
		}
		#endregion // BorderTypeFocusUnderlineColor

		#region BorderTypeFocusUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="BorderTypeFocusUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeFocusUnderlineOpacityProperty = DependencyPropertyUtilities.Register("BorderTypeFocusUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeFocusUnderlineOpacity = (double)v;
				}, "BorderTypeFocusUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline opacity for the border display type.
		/// </summary>
		public double BorderTypeFocusUnderlineOpacity
		{
			get { return (double)this.GetValue(BorderTypeFocusUnderlineOpacityProperty); }
			set { this.SetValue(BorderTypeFocusUnderlineOpacityProperty, value); }
		}
		#endregion // BorderTypeFocusUnderlineOpacity

		#region BorderTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="BorderTypeFocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeFocusUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("BorderTypeFocusUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeFocusUnderlineRippleOpacity = (double)v;
				}, "BorderTypeFocusUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline ripple opacity for the border display type.
		/// </summary>
		public double BorderTypeFocusUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(BorderTypeFocusUnderlineRippleOpacityProperty); }
			set { this.SetValue(BorderTypeFocusUnderlineRippleOpacityProperty, value); }
		}
		#endregion // BorderTypeFocusUnderlineRippleOpacity

		#region BorderTypeHoverUnderlineColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeHoverUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeHoverUnderlineColorProperty = DependencyPropertyUtilities.Register("BorderTypeHoverUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeHoverUnderlineColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeHoverUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeHoverUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeHoverUnderlineColorProperty); }
			set { this.SetValue(BorderTypeHoverUnderlineColorProperty, value); }
		}
		#endregion // BorderTypeHoverUnderlineColor

		#region BorderTypeHoverUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="BorderTypeHoverUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeHoverUnderlineOpacityProperty = DependencyPropertyUtilities.Register("BorderTypeHoverUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeHoverUnderlineOpacity = (double)v;
				}, "BorderTypeHoverUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline opacity for the border display type.
		/// </summary>
		public double BorderTypeHoverUnderlineOpacity
		{
			get { return (double)this.GetValue(BorderTypeHoverUnderlineOpacityProperty); }
			set { this.SetValue(BorderTypeHoverUnderlineOpacityProperty, value); }
		}
		#endregion // BorderTypeHoverUnderlineOpacity

		#region BorderTypeHoverUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="BorderTypeHoverUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeHoverUnderlineWidthProperty = DependencyPropertyUtilities.Register("BorderTypeHoverUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeHoverUnderlineWidth = (double)v;
				}, "BorderTypeHoverUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline width for the border display type.
		/// </summary>
		public double BorderTypeHoverUnderlineWidth
		{
			get { return (double)this.GetValue(BorderTypeHoverUnderlineWidthProperty); }
			set { this.SetValue(BorderTypeHoverUnderlineWidthProperty, value); }
		}
		#endregion // BorderTypeHoverUnderlineWidth

		#region BorderTypeUnderlineColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeUnderlineColorProperty = DependencyPropertyUtilities.Register("BorderTypeUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeUnderlineColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeUnderlineColorProperty); }
			set { this.SetValue(BorderTypeUnderlineColorProperty, value); }
		}
		#endregion // BorderTypeUnderlineColor

		#region BorderTypeUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="BorderTypeUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeUnderlineOpacityProperty = DependencyPropertyUtilities.Register("BorderTypeUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeUnderlineOpacity = (double)v;
				}, "BorderTypeUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline opacity for the border display type.
		/// </summary>
		public double BorderTypeUnderlineOpacity
		{
			get { return (double)this.GetValue(BorderTypeUnderlineOpacityProperty); }
			set { this.SetValue(BorderTypeUnderlineOpacityProperty, value); }
		}
		#endregion // BorderTypeUnderlineOpacity

		#region BorderTypeUnderlineRippleColor

		/// <summary>
		/// Identifies the <see cref="BorderTypeUnderlineRippleColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeUnderlineRippleColorProperty = DependencyPropertyUtilities.Register("BorderTypeUnderlineRippleColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeUnderlineRippleColor = (System.Windows.Media.Brush)v;
				}, "BorderTypeUnderlineRippleColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple color for the border display type.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeUnderlineRippleColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BorderTypeUnderlineRippleColorProperty); }
			set { this.SetValue(BorderTypeUnderlineRippleColorProperty, value); }
		}
		#endregion // BorderTypeUnderlineRippleColor

		#region BorderTypeUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="BorderTypeUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("BorderTypeUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeUnderlineRippleOpacity = (double)v;
				}, "BorderTypeUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple opacity for the border display type.
		/// </summary>
		public double BorderTypeUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(BorderTypeUnderlineRippleOpacityProperty); }
			set { this.SetValue(BorderTypeUnderlineRippleOpacityProperty, value); }
		}
		#endregion // BorderTypeUnderlineRippleOpacity

		#region BorderTypeUnderlineRippleWidth

		/// <summary>
		/// Identifies the <see cref="BorderTypeUnderlineRippleWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeUnderlineRippleWidthProperty = DependencyPropertyUtilities.Register("BorderTypeUnderlineRippleWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeUnderlineRippleWidth = (double)v;
				}, "BorderTypeUnderlineRippleWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple width for the border display type.
		/// </summary>
		public double BorderTypeUnderlineRippleWidth
		{
			get { return (double)this.GetValue(BorderTypeUnderlineRippleWidthProperty); }
			set { this.SetValue(BorderTypeUnderlineRippleWidthProperty, value); }
		}
		#endregion // BorderTypeUnderlineRippleWidth

		#region BorderTypeUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="BorderTypeUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTypeUnderlineWidthProperty = DependencyPropertyUtilities.Register("BorderTypeUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderTypeUnderlineWidth = (double)v;
				}, "BorderTypeUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline width for the border display type.
		/// </summary>
		public double BorderTypeUnderlineWidth
		{
			get { return (double)this.GetValue(BorderTypeUnderlineWidthProperty); }
			set { this.SetValue(BorderTypeUnderlineWidthProperty, value); }
		}
		#endregion // BorderTypeUnderlineWidth

		#region BorderWidth

		/// <summary>
		/// Identifies the <see cref="BorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderWidthProperty = DependencyPropertyUtilities.Register("BorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BorderWidth = (double)v;
				}, "BorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the border width.
		/// </summary>
		public double BorderWidth
		{
			get { return (double)this.GetValue(BorderWidthProperty); }
			set { this.SetValue(BorderWidthProperty, value); }
		}
		#endregion // BorderWidth

		#region BoxTypeBackgroundColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeBackgroundColorProperty = DependencyPropertyUtilities.Register("BoxTypeBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeBackgroundColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeBackgroundColor");
				return;
			});

		/// <summary>
		/// Gets or sets the background color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeBackgroundColorProperty); }
			set { this.SetValue(BoxTypeBackgroundColorProperty, value); }
		}
		#endregion // BoxTypeBackgroundColor

		#region BoxTypeBorderColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeBorderColorProperty = DependencyPropertyUtilities.Register("BoxTypeBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeBorderColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the border color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeBorderColorProperty); }
			set { this.SetValue(BoxTypeBorderColorProperty, value); }
		}
		#endregion // BoxTypeBorderColor

		#region BoxTypeBorderWidth

		/// <summary>
		/// Identifies the <see cref="BoxTypeBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeBorderWidthProperty = DependencyPropertyUtilities.Register("BoxTypeBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeBorderWidth = (double)v;
				}, "BoxTypeBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the border width for the box display type.
		/// </summary>
		public double BoxTypeBorderWidth
		{
			get { return (double)this.GetValue(BoxTypeBorderWidthProperty); }
			set { this.SetValue(BoxTypeBorderWidthProperty, value); }
		}
		#endregion // BoxTypeBorderWidth

		#region BoxTypeContentPadding

		/// <summary>
		/// Identifies the <see cref="BoxTypeContentPadding"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeContentPaddingProperty = DependencyPropertyUtilities.Register("BoxTypeContentPadding", typeof(Thickness), typeof(XamInputGroup),
			new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeContentPadding = (Thickness)v;
				}, "BoxTypeContentPadding");
				return;
			});

		/// <summary>
		/// Gets or sets the content padding for the box display type.
		/// </summary>
		public System.Windows.Thickness BoxTypeContentPadding
		{
			get { return (System.Windows.Thickness)this.GetValue(BoxTypeContentPaddingProperty); }
			set { this.SetValue(BoxTypeContentPaddingProperty, value); }
		}
		#endregion // BoxTypeContentPadding

		#region BoxTypeCornerRadius

		/// <summary>
		/// Identifies the <see cref="BoxTypeCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeCornerRadiusProperty = DependencyPropertyUtilities.Register("BoxTypeCornerRadius", typeof(CornerRadius), typeof(XamInputGroup),
			new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeCornerRadius = (CornerRadius)v;
				}, "BoxTypeCornerRadius");
				return;
			});

		/// <summary>
		/// Gets or sets the corner radius for the box display type.
		/// </summary>
		public System.Windows.CornerRadius BoxTypeCornerRadius
		{
			get { return (System.Windows.CornerRadius)this.GetValue(BoxTypeCornerRadiusProperty); }
			set { this.SetValue(BoxTypeCornerRadiusProperty, value); }
		}
		#endregion // BoxTypeCornerRadius

		#region BoxTypeFocusBorderColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeFocusBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeFocusBorderColorProperty = DependencyPropertyUtilities.Register("BoxTypeFocusBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeFocusBorderColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeFocusBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeFocusBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeFocusBorderColorProperty); }
			set { this.SetValue(BoxTypeFocusBorderColorProperty, value); }
		}
		#endregion // BoxTypeFocusBorderColor

		#region BoxTypeFocusBorderWidth

		/// <summary>
		/// Identifies the <see cref="BoxTypeFocusBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeFocusBorderWidthProperty = DependencyPropertyUtilities.Register("BoxTypeFocusBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeFocusBorderWidth = (double)v;
				}, "BoxTypeFocusBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border width for the box display type.
		/// </summary>
		public double BoxTypeFocusBorderWidth
		{
			get { return (double)this.GetValue(BoxTypeFocusBorderWidthProperty); }
			set { this.SetValue(BoxTypeFocusBorderWidthProperty, value); }
		}
		#endregion // BoxTypeFocusBorderWidth

		#region BoxTypeFocusUnderlineColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeFocusUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeFocusUnderlineColorProperty = DependencyPropertyUtilities.Register("BoxTypeFocusUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeFocusUnderlineColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeFocusUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeFocusUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeFocusUnderlineColorProperty); }
			set { this.SetValue(BoxTypeFocusUnderlineColorProperty, value); }
		}
		#endregion // BoxTypeFocusUnderlineColor

		#region BoxTypeFocusUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="BoxTypeFocusUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeFocusUnderlineOpacityProperty = DependencyPropertyUtilities.Register("BoxTypeFocusUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeFocusUnderlineOpacity = (double)v;
				}, "BoxTypeFocusUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline opacity for the box display type.
		/// </summary>
		public double BoxTypeFocusUnderlineOpacity
		{
			get { return (double)this.GetValue(BoxTypeFocusUnderlineOpacityProperty); }
			set { this.SetValue(BoxTypeFocusUnderlineOpacityProperty, value); }
		}
		#endregion // BoxTypeFocusUnderlineOpacity

		#region BoxTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="BoxTypeFocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeFocusUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("BoxTypeFocusUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeFocusUnderlineRippleOpacity = (double)v;
				}, "BoxTypeFocusUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline ripple opacity for the box display type.
		/// </summary>
		public double BoxTypeFocusUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(BoxTypeFocusUnderlineRippleOpacityProperty); }
			set { this.SetValue(BoxTypeFocusUnderlineRippleOpacityProperty, value); }
		}
		#endregion // BoxTypeFocusUnderlineRippleOpacity

		#region BoxTypeHoverUnderlineColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeHoverUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeHoverUnderlineColorProperty = DependencyPropertyUtilities.Register("BoxTypeHoverUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeHoverUnderlineColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeHoverUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeHoverUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeHoverUnderlineColorProperty); }
			set { this.SetValue(BoxTypeHoverUnderlineColorProperty, value); }
		}
		#endregion // BoxTypeHoverUnderlineColor

		#region BoxTypeHoverUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="BoxTypeHoverUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeHoverUnderlineOpacityProperty = DependencyPropertyUtilities.Register("BoxTypeHoverUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeHoverUnderlineOpacity = (double)v;
				}, "BoxTypeHoverUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline opacity for the box display type.
		/// </summary>
		public double BoxTypeHoverUnderlineOpacity
		{
			get { return (double)this.GetValue(BoxTypeHoverUnderlineOpacityProperty); }
			set { this.SetValue(BoxTypeHoverUnderlineOpacityProperty, value); }
		}
		#endregion // BoxTypeHoverUnderlineOpacity

		#region BoxTypeHoverUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="BoxTypeHoverUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeHoverUnderlineWidthProperty = DependencyPropertyUtilities.Register("BoxTypeHoverUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeHoverUnderlineWidth = (double)v;
				}, "BoxTypeHoverUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline width for the box display type.
		/// </summary>
		public double BoxTypeHoverUnderlineWidth
		{
			get { return (double)this.GetValue(BoxTypeHoverUnderlineWidthProperty); }
			set { this.SetValue(BoxTypeHoverUnderlineWidthProperty, value); }
		}
		#endregion // BoxTypeHoverUnderlineWidth

		#region BoxTypeUnderlineColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeUnderlineColorProperty = DependencyPropertyUtilities.Register("BoxTypeUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeUnderlineColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeUnderlineColorProperty); }
			set { this.SetValue(BoxTypeUnderlineColorProperty, value); }
		}
		#endregion // BoxTypeUnderlineColor

		#region BoxTypeUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="BoxTypeUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeUnderlineOpacityProperty = DependencyPropertyUtilities.Register("BoxTypeUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeUnderlineOpacity = (double)v;
				}, "BoxTypeUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline opacity for the box display type.
		/// </summary>
		public double BoxTypeUnderlineOpacity
		{
			get { return (double)this.GetValue(BoxTypeUnderlineOpacityProperty); }
			set { this.SetValue(BoxTypeUnderlineOpacityProperty, value); }
		}
		#endregion // BoxTypeUnderlineOpacity

		#region BoxTypeUnderlineRippleColor

		/// <summary>
		/// Identifies the <see cref="BoxTypeUnderlineRippleColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeUnderlineRippleColorProperty = DependencyPropertyUtilities.Register("BoxTypeUnderlineRippleColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeUnderlineRippleColor = (System.Windows.Media.Brush)v;
				}, "BoxTypeUnderlineRippleColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple color for the box display type.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeUnderlineRippleColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(BoxTypeUnderlineRippleColorProperty); }
			set { this.SetValue(BoxTypeUnderlineRippleColorProperty, value); }
		}
		#endregion // BoxTypeUnderlineRippleColor

		#region BoxTypeUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="BoxTypeUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("BoxTypeUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeUnderlineRippleOpacity = (double)v;
				}, "BoxTypeUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple opacity for the box display type.
		/// </summary>
		public double BoxTypeUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(BoxTypeUnderlineRippleOpacityProperty); }
			set { this.SetValue(BoxTypeUnderlineRippleOpacityProperty, value); }
		}
		#endregion // BoxTypeUnderlineRippleOpacity

		#region BoxTypeUnderlineRippleWidth

		/// <summary>
		/// Identifies the <see cref="BoxTypeUnderlineRippleWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeUnderlineRippleWidthProperty = DependencyPropertyUtilities.Register("BoxTypeUnderlineRippleWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeUnderlineRippleWidth = (double)v;
				}, "BoxTypeUnderlineRippleWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple width for the box display type.
		/// </summary>
		public double BoxTypeUnderlineRippleWidth
		{
			get { return (double)this.GetValue(BoxTypeUnderlineRippleWidthProperty); }
			set { this.SetValue(BoxTypeUnderlineRippleWidthProperty, value); }
		}
		#endregion // BoxTypeUnderlineRippleWidth

		#region BoxTypeUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="BoxTypeUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BoxTypeUnderlineWidthProperty = DependencyPropertyUtilities.Register("BoxTypeUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.BoxTypeUnderlineWidth = (double)v;
				}, "BoxTypeUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline width for the box display type.
		/// </summary>
		public double BoxTypeUnderlineWidth
		{
			get { return (double)this.GetValue(BoxTypeUnderlineWidthProperty); }
			set { this.SetValue(BoxTypeUnderlineWidthProperty, value); }
		}
		#endregion // BoxTypeUnderlineWidth

		#region ContentPadding

		/// <summary>
		/// Identifies the <see cref="ContentPadding"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ContentPaddingProperty = DependencyPropertyUtilities.Register("ContentPadding", typeof(Thickness), typeof(XamInputGroup),
			new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.ContentPadding = (Thickness)v;
				}, "ContentPadding");
				return;
			});

		/// <summary>
		/// Gets or sets the content padding.
		/// </summary>
		public System.Windows.Thickness ContentPadding
		{
			get { return (System.Windows.Thickness)this.GetValue(ContentPaddingProperty); }
			set { this.SetValue(ContentPaddingProperty, value); }
		}
		#endregion // ContentPadding

		#region CornerRadius

		/// <summary>
		/// Identifies the <see cref="CornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CornerRadiusProperty = DependencyPropertyUtilities.Register("CornerRadius", typeof(CornerRadius), typeof(XamInputGroup),
			new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.CornerRadius = (CornerRadius)v;
				}, "CornerRadius");
				return;
			});

		/// <summary>
		/// Gets or sets the corner radius.
		/// </summary>
		public System.Windows.CornerRadius CornerRadius
		{
			get { return (System.Windows.CornerRadius)this.GetValue(CornerRadiusProperty); }
			set { this.SetValue(CornerRadiusProperty, value); }
		}
		#endregion // CornerRadius

		#region Density

		/// <summary>
		/// Identifies the <see cref="Density"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register("Density", typeof(ControlDisplayDensity), typeof(XamInputGroup),
			ControlDisplayDensity.Minimal,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// A change in density is forwarded. ActualDensity is only updated when the inner
				// model reports it back.
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.Density = (ControlDisplayDensity)v;
				}, "Density");
				return;
			});

		/// <summary>
		/// Gets or sets the display density.
		/// </summary>
		public ControlDisplayDensity Density
		{
			get { return (ControlDisplayDensity)this.GetValue(DensityProperty); }
			set { this.SetValue(DensityProperty, value); }
		}
		#endregion // Density

		#region DisplayType

		/// <summary>
		/// Identifies the <see cref="DisplayType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DisplayTypeProperty = DependencyPropertyUtilities.Register("DisplayType", typeof(InputGroupDisplayType), typeof(XamInputGroup),
			InputGroupDisplayType.Line,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// The public enum and the inner model's enum are separate types of the same name
				// in different namespaces.
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// The value is converted between the two enums by its underlying number. Both
				// enums must keep the same members with the same numeric values, or the display
				// type maps to the wrong member.
				b._implementation.DisplayType = (Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType)(InputGroupDisplayType)v;
				}, "DisplayType");
				return;
			});

		/// <summary>
		/// Gets or sets the display type.
		/// </summary>
		public InputGroupDisplayType DisplayType
		{
			// The default Line matches the display type used to resolve the theme defaults of
			// every Actual* property above.
			get { return (InputGroupDisplayType)this.GetValue(DisplayTypeProperty); }
			set { this.SetValue(DisplayTypeProperty, value); }
		}
		#endregion // DisplayType

		#region FocusBorderColor

		/// <summary>
		/// Identifies the <see cref="FocusBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusBorderColorProperty = DependencyPropertyUtilities.Register("FocusBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.FocusBorderColor = (System.Windows.Media.Brush)v;
				}, "FocusBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border color.
		/// </summary>
		public System.Windows.Media.Brush FocusBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FocusBorderColorProperty); }
			set { this.SetValue(FocusBorderColorProperty, value); }
		}
		#endregion // FocusBorderColor

		#region FocusBorderWidth

		/// <summary>
		/// Identifies the <see cref="FocusBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusBorderWidthProperty = DependencyPropertyUtilities.Register("FocusBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.FocusBorderWidth = (double)v;
				}, "FocusBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border width.
		/// </summary>
		public double FocusBorderWidth
		{
			get { return (double)this.GetValue(FocusBorderWidthProperty); }
			set { this.SetValue(FocusBorderWidthProperty, value); }
		}
		#endregion // FocusBorderWidth

		#region FocusUnderlineColor

		/// <summary>
		/// Identifies the <see cref="FocusUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusUnderlineColorProperty = DependencyPropertyUtilities.Register("FocusUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.FocusUnderlineColor = (System.Windows.Media.Brush)v;
				}, "FocusUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline color.
		/// </summary>
		public System.Windows.Media.Brush FocusUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FocusUnderlineColorProperty); }
			set { this.SetValue(FocusUnderlineColorProperty, value); }
		}
		#endregion // FocusUnderlineColor

		#region FocusUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="FocusUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusUnderlineOpacityProperty = DependencyPropertyUtilities.Register("FocusUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.FocusUnderlineOpacity = (double)v;
				}, "FocusUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline opacity.
		/// </summary>
		public double FocusUnderlineOpacity
		{
			get { return (double)this.GetValue(FocusUnderlineOpacityProperty); }
			set { this.SetValue(FocusUnderlineOpacityProperty, value); }
		}
		#endregion // FocusUnderlineOpacity

		#region FocusUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="FocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FocusUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("FocusUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.FocusUnderlineRippleOpacity = (double)v;
				}, "FocusUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline ripple opacity.
		/// </summary>
		public double FocusUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(FocusUnderlineRippleOpacityProperty); }
			set { this.SetValue(FocusUnderlineRippleOpacityProperty, value); }
		}
		#endregion // FocusUnderlineRippleOpacity

		#region HoverUnderlineColor

		/// <summary>
		/// Identifies the <see cref="HoverUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty HoverUnderlineColorProperty = DependencyPropertyUtilities.Register("HoverUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.HoverUnderlineColor = (System.Windows.Media.Brush)v;
				}, "HoverUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline color.
		/// </summary>
		public System.Windows.Media.Brush HoverUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(HoverUnderlineColorProperty); }
			set { this.SetValue(HoverUnderlineColorProperty, value); }
		}
		#endregion // HoverUnderlineColor

		#region HoverUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="HoverUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty HoverUnderlineOpacityProperty = DependencyPropertyUtilities.Register("HoverUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.HoverUnderlineOpacity = (double)v;
				}, "HoverUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline opacity.
		/// </summary>
		public double HoverUnderlineOpacity
		{
			get { return (double)this.GetValue(HoverUnderlineOpacityProperty); }
			set { this.SetValue(HoverUnderlineOpacityProperty, value); }
		}
		#endregion // HoverUnderlineOpacity

		#region HoverUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="HoverUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty HoverUnderlineWidthProperty = DependencyPropertyUtilities.Register("HoverUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.HoverUnderlineWidth = (double)v;
				}, "HoverUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline width.
		/// </summary>
		public double HoverUnderlineWidth
		{
			get { return (double)this.GetValue(HoverUnderlineWidthProperty); }
			set { this.SetValue(HoverUnderlineWidthProperty, value); }
		}
		#endregion // HoverUnderlineWidth

		#region InputHasValue

		/// <summary>
		/// Identifies the <see cref="InputHasValue"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey InputHasValuePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("InputHasValue", typeof(bool), typeof(XamInputGroup),
			false,
			null);

		/// <summary>
		/// Identifies the <see cref="InputHasValue"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty InputHasValueProperty  =
			InputHasValuePropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a value indicating whether the input has a value. (Read Only)
		/// </summary>
		public bool InputHasValue
		{
			// This is written only from the inner model's notifications. It reflects the inner
			// model's view of the contained inputs and is never computed here.
			get { return (bool)this.GetValue(InputHasValueProperty); }
			private set { this.SetValue(InputHasValuePropertyKey, value); }
		}
		#endregion // InputHasValue

		#region IsDisabled

		/// <summary>
		/// Identifies the <see cref="IsDisabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamInputGroup),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// IsDisabled is separate from WPF's IsEnabled. Setting one does not change the
				// other in the code shown here.
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// This pushes the flag into the inner model. IsEnabled on this control is not
				// touched here.
				b._implementation.IsDisabled = (bool)v;
				}, "IsDisabled");
				return;
			});

		/// <summary>
		/// Gets or sets a value indicating whether the input group is disabled.
		/// </summary>
		public bool IsDisabled
		{
			get { return (bool)this.GetValue(IsDisabledProperty); }
			set { this.SetValue(IsDisabledProperty, value); }
		}
		#endregion // IsDisabled

		#region IsExpanded

		/// <summary>
		/// Identifies the <see cref="IsExpanded"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsExpandedProperty = DependencyPropertyUtilities.Register("IsExpanded", typeof(bool), typeof(XamInputGroup),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				// The inner model may report a different ActualIsExpanded than the value set here.
				// Both are kept as separate properties.
				b._implementation.IsExpanded = (bool)v;
				}, "IsExpanded");
				return;
			});

		/// <summary>
		/// Gets or sets a value indicating whether the input group is expanded.
		/// </summary>
		public bool IsExpanded
		{
			get { return (bool)this.GetValue(IsExpandedProperty); }
			set { this.SetValue(IsExpandedProperty, value); }
		}
		#endregion // IsExpanded

		#region IsFocused

		/// <summary>
		/// Identifies the <see cref="IsFocused"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey IsFocusedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsFocused", typeof(bool), typeof(XamInputGroup),
			false,
			null);

		/// <summary>
		/// Identifies the <see cref="IsFocused"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsFocusedProperty  =
			IsFocusedPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a value indicating whether the inputgroup has focus. (Read Only)
		/// </summary>
		public bool IsFocused
		{
			// This reflects the inner model's focus state, not WPF keyboard focus. It is updated
			// only through the inner model's IsFocused notification.
			get { return (bool)this.GetValue(IsFocusedProperty); }
			private set { this.SetValue(IsFocusedPropertyKey, value); }
		}
		#endregion // IsFocused

		#region IsHovered

		/// <summary>
		/// Identifies the <see cref="IsHovered"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey IsHoveredPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsHovered", typeof(bool), typeof(XamInputGroup),
			false,
			null);

		/// <summary>
		/// Identifies the <see cref="IsHovered"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsHoveredProperty  =
			IsHoveredPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a value indicating whether the inputgroup has mouse hover. (Read Only)
		/// </summary>
		public bool IsHovered
		{
			// This reflects hover as tracked by the inner model, not WPF's IsMouseOver.
			get { return (bool)this.GetValue(IsHoveredProperty); }
			private set { this.SetValue(IsHoveredPropertyKey, value); }
		}
		#endregion // IsHovered

		#region LineTypeBackgroundColor

		/// <summary>
		/// Identifies the <see cref="LineTypeBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeBackgroundColorProperty = DependencyPropertyUtilities.Register("LineTypeBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeBackgroundColor = (System.Windows.Media.Brush)v;
				}, "LineTypeBackgroundColor");
				return;
			});

		/// <summary>
		/// Gets or sets the background color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeBackgroundColorProperty); }
			set { this.SetValue(LineTypeBackgroundColorProperty, value); }
		}
		#endregion // LineTypeBackgroundColor

		#region LineTypeBorderColor

		/// <summary>
		/// Identifies the <see cref="LineTypeBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeBorderColorProperty = DependencyPropertyUtilities.Register("LineTypeBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeBorderColor = (System.Windows.Media.Brush)v;
				}, "LineTypeBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the border color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeBorderColorProperty); }
			set { this.SetValue(LineTypeBorderColorProperty, value); }
		}
		#endregion // LineTypeBorderColor

		#region LineTypeBorderWidth

		/// <summary>
		/// Identifies the <see cref="LineTypeBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeBorderWidthProperty = DependencyPropertyUtilities.Register("LineTypeBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeBorderWidth = (double)v;
				}, "LineTypeBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the border width for the line display type.
		/// </summary>
		public double LineTypeBorderWidth
		{
			get { return (double)this.GetValue(LineTypeBorderWidthProperty); }
			set { this.SetValue(LineTypeBorderWidthProperty, value); }
		}
		#endregion // LineTypeBorderWidth

		#region LineTypeContentPadding

		/// <summary>
		/// Identifies the <see cref="LineTypeContentPadding"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeContentPaddingProperty = DependencyPropertyUtilities.Register("LineTypeContentPadding", typeof(Thickness), typeof(XamInputGroup),
			new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeContentPadding = (Thickness)v;
				}, "LineTypeContentPadding");
				return;
			});

		/// <summary>
		/// Gets or sets the content padding for the line display type.
		/// </summary>
		public System.Windows.Thickness LineTypeContentPadding
		{
			get { return (System.Windows.Thickness)this.GetValue(LineTypeContentPaddingProperty); }
			set { this.SetValue(LineTypeContentPaddingProperty, value); }
		}
		#endregion // LineTypeContentPadding

		#region LineTypeCornerRadius

		/// <summary>
		/// Identifies the <see cref="LineTypeCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeCornerRadiusProperty = DependencyPropertyUtilities.Register("LineTypeCornerRadius", typeof(CornerRadius), typeof(XamInputGroup),
			new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeCornerRadius = (CornerRadius)v;
				}, "LineTypeCornerRadius");
				return;
			});

		/// <summary>
		/// Gets or sets the corner radius for the line display type.
		/// </summary>
		public System.Windows.CornerRadius LineTypeCornerRadius
		{
			get { return (System.Windows.CornerRadius)this.GetValue(LineTypeCornerRadiusProperty); }
			set { this.SetValue(LineTypeCornerRadiusProperty, value); }
		}
		#endregion // LineTypeCornerRadius

		#region LineTypeFocusBorderColor

		/// <summary>
		/// Identifies the <see cref="LineTypeFocusBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeFocusBorderColorProperty = DependencyPropertyUtilities.Register("LineTypeFocusBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeFocusBorderColor = (System.Windows.Media.Brush)v;
				}, "LineTypeFocusBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeFocusBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeFocusBorderColorProperty); }
			set { this.SetValue(LineTypeFocusBorderColorProperty, value); }
		}
		#endregion // LineTypeFocusBorderColor

		#region LineTypeFocusBorderWidth

		/// <summary>
		/// Identifies the <see cref="LineTypeFocusBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeFocusBorderWidthProperty = DependencyPropertyUtilities.Register("LineTypeFocusBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeFocusBorderWidth = (double)v;
				}, "LineTypeFocusBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border width for the line display type.
		/// </summary>
		public double LineTypeFocusBorderWidth
		{
			get { return (double)this.GetValue(LineTypeFocusBorderWidthProperty); }
			set { this.SetValue(LineTypeFocusBorderWidthProperty, value); }
		}
		#endregion // LineTypeFocusBorderWidth

		#region LineTypeFocusUnderlineColor

		/// <summary>
		/// Identifies the <see cref="LineTypeFocusUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeFocusUnderlineColorProperty = DependencyPropertyUtilities.Register("LineTypeFocusUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeFocusUnderlineColor = (System.Windows.Media.Brush)v;
				}, "LineTypeFocusUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeFocusUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeFocusUnderlineColorProperty); }
			set { this.SetValue(LineTypeFocusUnderlineColorProperty, value); }
		}
		#endregion // LineTypeFocusUnderlineColor

		#region LineTypeFocusUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="LineTypeFocusUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeFocusUnderlineOpacityProperty = DependencyPropertyUtilities.Register("LineTypeFocusUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeFocusUnderlineOpacity = (double)v;
				}, "LineTypeFocusUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline opacity for the line display type.
		/// </summary>
		public double LineTypeFocusUnderlineOpacity
		{
			get { return (double)this.GetValue(LineTypeFocusUnderlineOpacityProperty); }
			set { this.SetValue(LineTypeFocusUnderlineOpacityProperty, value); }
		}
		#endregion // LineTypeFocusUnderlineOpacity

		#region LineTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="LineTypeFocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeFocusUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("LineTypeFocusUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeFocusUnderlineRippleOpacity = (double)v;
				}, "LineTypeFocusUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline ripple opacity for the line display type.
		/// </summary>
		public double LineTypeFocusUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(LineTypeFocusUnderlineRippleOpacityProperty); }
			set { this.SetValue(LineTypeFocusUnderlineRippleOpacityProperty, value); }
		}
		#endregion // LineTypeFocusUnderlineRippleOpacity

		#region LineTypeHoverUnderlineColor

		/// <summary>
		/// Identifies the <see cref="LineTypeHoverUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeHoverUnderlineColorProperty = DependencyPropertyUtilities.Register("LineTypeHoverUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeHoverUnderlineColor = (System.Windows.Media.Brush)v;
				}, "LineTypeHoverUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeHoverUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeHoverUnderlineColorProperty); }
			set { this.SetValue(LineTypeHoverUnderlineColorProperty, value); }
		}
		#endregion // LineTypeHoverUnderlineColor

		#region LineTypeHoverUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="LineTypeHoverUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeHoverUnderlineOpacityProperty = DependencyPropertyUtilities.Register("LineTypeHoverUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeHoverUnderlineOpacity = (double)v;
				}, "LineTypeHoverUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline opacity for the line display type.
		/// </summary>
		public double LineTypeHoverUnderlineOpacity
		{
			get { return (double)this.GetValue(LineTypeHoverUnderlineOpacityProperty); }
			set { this.SetValue(LineTypeHoverUnderlineOpacityProperty, value); }
		}
		#endregion // LineTypeHoverUnderlineOpacity

		#region LineTypeHoverUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="LineTypeHoverUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeHoverUnderlineWidthProperty = DependencyPropertyUtilities.Register("LineTypeHoverUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeHoverUnderlineWidth = (double)v;
				}, "LineTypeHoverUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline width for the line display type.
		/// </summary>
		public double LineTypeHoverUnderlineWidth
		{
			get { return (double)this.GetValue(LineTypeHoverUnderlineWidthProperty); }
			set { this.SetValue(LineTypeHoverUnderlineWidthProperty, value); }
		}
		#endregion // LineTypeHoverUnderlineWidth

		#region LineTypeUnderlineColor

		/// <summary>
		/// Identifies the <see cref="LineTypeUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeUnderlineColorProperty = DependencyPropertyUtilities.Register("LineTypeUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeUnderlineColor = (System.Windows.Media.Brush)v;
				}, "LineTypeUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeUnderlineColorProperty); }
			set { this.SetValue(LineTypeUnderlineColorProperty, value); }
		}
		#endregion // LineTypeUnderlineColor

		#region LineTypeUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="LineTypeUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeUnderlineOpacityProperty = DependencyPropertyUtilities.Register("LineTypeUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeUnderlineOpacity = (double)v;
				}, "LineTypeUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline opacity for the line display type.
		/// </summary>
		public double LineTypeUnderlineOpacity
		{
			get { return (double)this.GetValue(LineTypeUnderlineOpacityProperty); }
			set { this.SetValue(LineTypeUnderlineOpacityProperty, value); }
		}
		#endregion // LineTypeUnderlineOpacity

		#region LineTypeUnderlineRippleColor

		/// <summary>
		/// Identifies the <see cref="LineTypeUnderlineRippleColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeUnderlineRippleColorProperty = DependencyPropertyUtilities.Register("LineTypeUnderlineRippleColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeUnderlineRippleColor = (System.Windows.Media.Brush)v;
				}, "LineTypeUnderlineRippleColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple color for the line display type.
		/// </summary>
		public System.Windows.Media.Brush LineTypeUnderlineRippleColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(LineTypeUnderlineRippleColorProperty); }
			set { this.SetValue(LineTypeUnderlineRippleColorProperty, value); }
		}
		#endregion // LineTypeUnderlineRippleColor

		#region LineTypeUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="LineTypeUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("LineTypeUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeUnderlineRippleOpacity = (double)v;
				}, "LineTypeUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple opacity for the line display type.
		/// </summary>
		public double LineTypeUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(LineTypeUnderlineRippleOpacityProperty); }
			set { this.SetValue(LineTypeUnderlineRippleOpacityProperty, value); }
		}
		#endregion // LineTypeUnderlineRippleOpacity

		#region LineTypeUnderlineRippleWidth

		/// <summary>
		/// Identifies the <see cref="LineTypeUnderlineRippleWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeUnderlineRippleWidthProperty = DependencyPropertyUtilities.Register("LineTypeUnderlineRippleWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeUnderlineRippleWidth = (double)v;
				}, "LineTypeUnderlineRippleWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple width for the line display type.
		/// </summary>
		public double LineTypeUnderlineRippleWidth
		{
			get { return (double)this.GetValue(LineTypeUnderlineRippleWidthProperty); }
			set { this.SetValue(LineTypeUnderlineRippleWidthProperty, value); }
		}
		#endregion // LineTypeUnderlineRippleWidth

		#region LineTypeUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="LineTypeUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LineTypeUnderlineWidthProperty = DependencyPropertyUtilities.Register("LineTypeUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.LineTypeUnderlineWidth = (double)v;
				}, "LineTypeUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline width for the line display type.
		/// </summary>
		public double LineTypeUnderlineWidth
		{
			get { return (double)this.GetValue(LineTypeUnderlineWidthProperty); }
			set { this.SetValue(LineTypeUnderlineWidthProperty, value); }
		}
		#endregion // LineTypeUnderlineWidth

		#region SearchTypeBackgroundColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeBackgroundColorProperty = DependencyPropertyUtilities.Register("SearchTypeBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeBackgroundColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeBackgroundColor");
				return;
			});

		/// <summary>
		/// Gets or sets the background color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeBackgroundColorProperty); }
			set { this.SetValue(SearchTypeBackgroundColorProperty, value); }
		}
		#endregion // SearchTypeBackgroundColor

		#region SearchTypeBorderColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeBorderColorProperty = DependencyPropertyUtilities.Register("SearchTypeBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeBorderColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the border color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeBorderColorProperty); }
			set { this.SetValue(SearchTypeBorderColorProperty, value); }
		}
		#endregion // SearchTypeBorderColor

		#region SearchTypeBorderWidth

		/// <summary>
		/// Identifies the <see cref="SearchTypeBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeBorderWidthProperty = DependencyPropertyUtilities.Register("SearchTypeBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeBorderWidth = (double)v;
				}, "SearchTypeBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the border width for the search display type.
		/// </summary>
		public double SearchTypeBorderWidth
		{
			get { return (double)this.GetValue(SearchTypeBorderWidthProperty); }
			set { this.SetValue(SearchTypeBorderWidthProperty, value); }
		}
		#endregion // SearchTypeBorderWidth

		#region SearchTypeContentPadding

		/// <summary>
		/// Identifies the <see cref="SearchTypeContentPadding"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeContentPaddingProperty = DependencyPropertyUtilities.Register("SearchTypeContentPadding", typeof(Thickness), typeof(XamInputGroup),
			new Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeContentPadding = (Thickness)v;
				}, "SearchTypeContentPadding");
				return;
			});

		/// <summary>
		/// Gets or sets the content padding for the search display type.
		/// </summary>
		public System.Windows.Thickness SearchTypeContentPadding
		{
			get { return (System.Windows.Thickness)this.GetValue(SearchTypeContentPaddingProperty); }
			set { this.SetValue(SearchTypeContentPaddingProperty, value); }
		}
		#endregion // SearchTypeContentPadding

		#region SearchTypeCornerRadius

		/// <summary>
		/// Identifies the <see cref="SearchTypeCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeCornerRadiusProperty = DependencyPropertyUtilities.Register("SearchTypeCornerRadius", typeof(CornerRadius), typeof(XamInputGroup),
			new CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeCornerRadius = (CornerRadius)v;
				}, "SearchTypeCornerRadius");
				return;
			});

		/// <summary>
		/// Gets or sets the corner radius for the search display type.
		/// </summary>
		public System.Windows.CornerRadius SearchTypeCornerRadius
		{
			get { return (System.Windows.CornerRadius)this.GetValue(SearchTypeCornerRadiusProperty); }
			set { this.SetValue(SearchTypeCornerRadiusProperty, value); }
		}
		#endregion // SearchTypeCornerRadius

		#region SearchTypeFocusBorderColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeFocusBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeFocusBorderColorProperty = DependencyPropertyUtilities.Register("SearchTypeFocusBorderColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeFocusBorderColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeFocusBorderColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeFocusBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeFocusBorderColorProperty); }
			set { this.SetValue(SearchTypeFocusBorderColorProperty, value); }
		}
		#endregion // SearchTypeFocusBorderColor

		#region SearchTypeFocusBorderWidth

		/// <summary>
		/// Identifies the <see cref="SearchTypeFocusBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeFocusBorderWidthProperty = DependencyPropertyUtilities.Register("SearchTypeFocusBorderWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeFocusBorderWidth = (double)v;
				}, "SearchTypeFocusBorderWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the focus border width for the search display type.
		/// </summary>
		public double SearchTypeFocusBorderWidth
		{
			get { return (double)this.GetValue(SearchTypeFocusBorderWidthProperty); }
			set { this.SetValue(SearchTypeFocusBorderWidthProperty, value); }
		}
		#endregion // SearchTypeFocusBorderWidth

		#region SearchTypeFocusUnderlineColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeFocusUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeFocusUnderlineColorProperty = DependencyPropertyUtilities.Register("SearchTypeFocusUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeFocusUnderlineColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeFocusUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeFocusUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeFocusUnderlineColorProperty); }
			set { this.SetValue(SearchTypeFocusUnderlineColorProperty, value); }
		}
		#endregion // SearchTypeFocusUnderlineColor

		#region SearchTypeFocusUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="SearchTypeFocusUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeFocusUnderlineOpacityProperty = DependencyPropertyUtilities.Register("SearchTypeFocusUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeFocusUnderlineOpacity = (double)v;
				}, "SearchTypeFocusUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline opacity for the search display type.
		/// </summary>
		public double SearchTypeFocusUnderlineOpacity
		{
			get { return (double)this.GetValue(SearchTypeFocusUnderlineOpacityProperty); }
			set { this.SetValue(SearchTypeFocusUnderlineOpacityProperty, value); }
		}
		#endregion // SearchTypeFocusUnderlineOpacity

		#region SearchTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="SearchTypeFocusUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeFocusUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("SearchTypeFocusUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeFocusUnderlineRippleOpacity = (double)v;
				}, "SearchTypeFocusUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the focus underline ripple opacity for the search display type.
		/// </summary>
		public double SearchTypeFocusUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(SearchTypeFocusUnderlineRippleOpacityProperty); }
			set { this.SetValue(SearchTypeFocusUnderlineRippleOpacityProperty, value); }
		}
		#endregion // SearchTypeFocusUnderlineRippleOpacity

		#region SearchTypeHoverUnderlineColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeHoverUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeHoverUnderlineColorProperty = DependencyPropertyUtilities.Register("SearchTypeHoverUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeHoverUnderlineColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeHoverUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeHoverUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeHoverUnderlineColorProperty); }
			set { this.SetValue(SearchTypeHoverUnderlineColorProperty, value); }
		}
		#endregion // SearchTypeHoverUnderlineColor

		#region SearchTypeHoverUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="SearchTypeHoverUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeHoverUnderlineOpacityProperty = DependencyPropertyUtilities.Register("SearchTypeHoverUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeHoverUnderlineOpacity = (double)v;
				}, "SearchTypeHoverUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline opacity for the search display type.
		/// </summary>
		public double SearchTypeHoverUnderlineOpacity
		{
			get { return (double)this.GetValue(SearchTypeHoverUnderlineOpacityProperty); }
			set { this.SetValue(SearchTypeHoverUnderlineOpacityProperty, value); }
		}
		#endregion // SearchTypeHoverUnderlineOpacity

		#region SearchTypeHoverUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="SearchTypeHoverUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeHoverUnderlineWidthProperty = DependencyPropertyUtilities.Register("SearchTypeHoverUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeHoverUnderlineWidth = (double)v;
				}, "SearchTypeHoverUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the hover underline width for the search display type.
		/// </summary>
		public double SearchTypeHoverUnderlineWidth
		{
			get { return (double)this.GetValue(SearchTypeHoverUnderlineWidthProperty); }
			set { this.SetValue(SearchTypeHoverUnderlineWidthProperty, value); }
		}
		#endregion // SearchTypeHoverUnderlineWidth

		#region SearchTypeUnderlineColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeUnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeUnderlineColorProperty = DependencyPropertyUtilities.Register("SearchTypeUnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeUnderlineColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeUnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeUnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeUnderlineColorProperty); }
			set { this.SetValue(SearchTypeUnderlineColorProperty, value); }
		}
		#endregion // SearchTypeUnderlineColor

		#region SearchTypeUnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="SearchTypeUnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeUnderlineOpacityProperty = DependencyPropertyUtilities.Register("SearchTypeUnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeUnderlineOpacity = (double)v;
				}, "SearchTypeUnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline opacity for the search display type.
		/// </summary>
		public double SearchTypeUnderlineOpacity
		{
			get { return (double)this.GetValue(SearchTypeUnderlineOpacityProperty); }
			set { this.SetValue(SearchTypeUnderlineOpacityProperty, value); }
		}
		#endregion // SearchTypeUnderlineOpacity

		#region SearchTypeUnderlineRippleColor

		/// <summary>
		/// Identifies the <see cref="SearchTypeUnderlineRippleColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeUnderlineRippleColorProperty = DependencyPropertyUtilities.Register("SearchTypeUnderlineRippleColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeUnderlineRippleColor = (System.Windows.Media.Brush)v;
				}, "SearchTypeUnderlineRippleColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple color for the search display type.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeUnderlineRippleColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SearchTypeUnderlineRippleColorProperty); }
			set { this.SetValue(SearchTypeUnderlineRippleColorProperty, value); }
		}
		#endregion // SearchTypeUnderlineRippleColor

		#region SearchTypeUnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="SearchTypeUnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeUnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("SearchTypeUnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeUnderlineRippleOpacity = (double)v;
				}, "SearchTypeUnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple opacity for the search display type.
		/// </summary>
		public double SearchTypeUnderlineRippleOpacity
		{
			get { return (double)this.GetValue(SearchTypeUnderlineRippleOpacityProperty); }
			set { this.SetValue(SearchTypeUnderlineRippleOpacityProperty, value); }
		}
		#endregion // SearchTypeUnderlineRippleOpacity

		#region SearchTypeUnderlineRippleWidth

		/// <summary>
		/// Identifies the <see cref="SearchTypeUnderlineRippleWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeUnderlineRippleWidthProperty = DependencyPropertyUtilities.Register("SearchTypeUnderlineRippleWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeUnderlineRippleWidth = (double)v;
				}, "SearchTypeUnderlineRippleWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple width for the search display type.
		/// </summary>
		public double SearchTypeUnderlineRippleWidth
		{
			get { return (double)this.GetValue(SearchTypeUnderlineRippleWidthProperty); }
			set { this.SetValue(SearchTypeUnderlineRippleWidthProperty, value); }
		}
		#endregion // SearchTypeUnderlineRippleWidth

		#region SearchTypeUnderlineWidth

		/// <summary>
		/// Identifies the <see cref="SearchTypeUnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SearchTypeUnderlineWidthProperty = DependencyPropertyUtilities.Register("SearchTypeUnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.SearchTypeUnderlineWidth = (double)v;
				}, "SearchTypeUnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline width for the search display type.
		/// </summary>
		public double SearchTypeUnderlineWidth
		{
			get { return (double)this.GetValue(SearchTypeUnderlineWidthProperty); }
			set { this.SetValue(SearchTypeUnderlineWidthProperty, value); }
		}
		#endregion // SearchTypeUnderlineWidth

		#region UnderlineColor

		/// <summary>
		/// Identifies the <see cref="UnderlineColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UnderlineColorProperty = DependencyPropertyUtilities.Register("UnderlineColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.UnderlineColor = (System.Windows.Media.Brush)v;
				}, "UnderlineColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline color.
		/// </summary>
		public System.Windows.Media.Brush UnderlineColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(UnderlineColorProperty); }
			set { this.SetValue(UnderlineColorProperty, value); }
		}
		#endregion // UnderlineColor

		#region UnderlineOpacity

		/// <summary>
		/// Identifies the <see cref="UnderlineOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UnderlineOpacityProperty = DependencyPropertyUtilities.Register("UnderlineOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.UnderlineOpacity = (double)v;
				}, "UnderlineOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline opacity.
		/// </summary>
		public double UnderlineOpacity
		{
			get { return (double)this.GetValue(UnderlineOpacityProperty); }
			set { this.SetValue(UnderlineOpacityProperty, value); }
		}
		#endregion // UnderlineOpacity

		#region UnderlineRippleColor

		/// <summary>
		/// Identifies the <see cref="UnderlineRippleColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UnderlineRippleColorProperty = DependencyPropertyUtilities.Register("UnderlineRippleColor", typeof(System.Windows.Media.Brush), typeof(XamInputGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.UnderlineRippleColor = (System.Windows.Media.Brush)v;
				}, "UnderlineRippleColor");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple color.
		/// </summary>
		public System.Windows.Media.Brush UnderlineRippleColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(UnderlineRippleColorProperty); }
			set { this.SetValue(UnderlineRippleColorProperty, value); }
		}
		#endregion // UnderlineRippleColor

		#region UnderlineRippleOpacity

		/// <summary>
		/// Identifies the <see cref="UnderlineRippleOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UnderlineRippleOpacityProperty = DependencyPropertyUtilities.Register("UnderlineRippleOpacity", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.UnderlineRippleOpacity = (double)v;
				}, "UnderlineRippleOpacity");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple opacity.
		/// </summary>
		public double UnderlineRippleOpacity
		{
			get { return (double)this.GetValue(UnderlineRippleOpacityProperty); }
			set { this.SetValue(UnderlineRippleOpacityProperty, value); }
		}
		#endregion // UnderlineRippleOpacity

		#region UnderlineRippleWidth

		/// <summary>
		/// Identifies the <see cref="UnderlineRippleWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UnderlineRippleWidthProperty = DependencyPropertyUtilities.Register("UnderlineRippleWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.UnderlineRippleWidth = (double)v;
				}, "UnderlineRippleWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline ripple width.
		/// </summary>
		public double UnderlineRippleWidth
		{
			get { return (double)this.GetValue(UnderlineRippleWidthProperty); }
			set { this.SetValue(UnderlineRippleWidthProperty, value); }
		}
		#endregion // UnderlineRippleWidth

		#region UnderlineWidth

		/// <summary>
		/// Identifies the <see cref="UnderlineWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UnderlineWidthProperty = DependencyPropertyUtilities.Register("UnderlineWidth", typeof(double), typeof(XamInputGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				var c = (XamInputGroup)d;
				SetInnerProperty(c, e.NewValue, (b,v) =>
				{
				b._implementation.UnderlineWidth = (double)v;
				}, "UnderlineWidth");
				return;
			});

		/// <summary>
		/// Gets or sets the underline width.
		/// </summary>
		public double UnderlineWidth
		{
			get { return (double)this.GetValue(UnderlineWidthProperty); }
			set { this.SetValue(UnderlineWidthProperty, value); }
		}
		#endregion // UnderlineWidth

		#region Inputs


		/// <summary>
		/// Gets or sets the Inputs
		/// </summary>
		[JsonAPITreatAsCollectionAttribute]
		public InputGroupInputCollection Inputs
		{
			get
			{
				// The inner collection is mapped to its wrapper on each read through the shared
				// widget utilities. Callers get the external collection type, not the inner one.
				return (InputGroupInputCollection)WidgetUtilities.ToExternalObject(this.Implementation.Inputs);
			}
		}
		#endregion // Inputs

		#endregion //Properties	

		#region Methods

		#region OnImplementation_PropertyChanged
		/// <summary>
		/// This keeps the dependency properties in step with the inner model after it changes a
		/// property. A null or empty name means "anything may have changed", and every property is
		/// refreshed.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// An empty name is treated like null, matching the INotifyPropertyChanged convention
			// that an empty name stands for all properties.
			if (string.IsNullOrEmpty(propertyName))
			{
				// Since more than one implementation property may be changed as a result of a single
				// dependency property changing, the entire control must be checked to keep properties synchronized

				// Update read-only dependency properties
				this.SetValue(XamInputGroup.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
				// Read-only properties are written with SetValue through their private key. That
				// is the only way to set them, and it replaces any local value.
				this.SetValue(XamInputGroup.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
				this.SetValue(XamInputGroup.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
				this.SetValue(XamInputGroup.ActualContentPaddingPropertyKey, this.Implementation.ActualContentPadding);
				this.SetValue(XamInputGroup.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
				this.SetValue(XamInputGroup.ActualDensityPropertyKey, this.Implementation.ActualDensity);
				this.SetValue(XamInputGroup.ActualFocusBorderColorPropertyKey, this.Implementation.ActualFocusBorderColor);
				this.SetValue(XamInputGroup.ActualFocusBorderWidthPropertyKey, this.Implementation.ActualFocusBorderWidth);
				this.SetValue(XamInputGroup.ActualFocusUnderlineColorPropertyKey, this.Implementation.ActualFocusUnderlineColor);
				this.SetValue(XamInputGroup.ActualFocusUnderlineOpacityPropertyKey, this.Implementation.ActualFocusUnderlineOpacity);
				this.SetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityPropertyKey, this.Implementation.ActualFocusUnderlineRippleOpacity);
				this.SetValue(XamInputGroup.ActualHoverUnderlineColorPropertyKey, this.Implementation.ActualHoverUnderlineColor);
				this.SetValue(XamInputGroup.ActualHoverUnderlineOpacityPropertyKey, this.Implementation.ActualHoverUnderlineOpacity);
				this.SetValue(XamInputGroup.ActualHoverUnderlineWidthPropertyKey, this.Implementation.ActualHoverUnderlineWidth);
				// ActualIsExpanded is refreshed here along with the other read-only Actual*
				// values.
				this.SetValue(XamInputGroup.ActualIsExpandedPropertyKey, this.Implementation.ActualIsExpanded);
				this.SetValue(XamInputGroup.ActualUnderlineColorPropertyKey, this.Implementation.ActualUnderlineColor);

				// Update remaining dependency properties
				this.SetCurrentValue(XamInputGroup.ActualUnderlineOpacityProperty, this.Implementation.ActualUnderlineOpacity);
				this.SetValue(XamInputGroup.ActualUnderlineRippleColorPropertyKey, this.Implementation.ActualUnderlineRippleColor);
				this.SetValue(XamInputGroup.ActualUnderlineRippleOpacityPropertyKey, this.Implementation.ActualUnderlineRippleOpacity);
				this.SetValue(XamInputGroup.ActualUnderlineRippleWidthPropertyKey, this.Implementation.ActualUnderlineRippleWidth);
				this.SetValue(XamInputGroup.ActualUnderlineWidthPropertyKey, this.Implementation.ActualUnderlineWidth);
				// SetCurrentValue updates the effective value without replacing a binding or style
				// setter on the property. A bound BackgroundColor keeps its binding after the
				// inner model writes a new value.
				this.SetCurrentValue(XamInputGroup.BackgroundColorProperty, this.Implementation.BackgroundColor);
				this.SetCurrentValue(XamInputGroup.BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(XamInputGroup.BorderColorProperty, this.Implementation.BorderColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeBackgroundColorProperty, this.Implementation.BorderTypeBackgroundColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeBorderColorProperty, this.Implementation.BorderTypeBorderColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeBorderWidthProperty, this.Implementation.BorderTypeBorderWidth);
				this.SetCurrentValue(XamInputGroup.BorderTypeContentPaddingProperty, this.Implementation.BorderTypeContentPadding);
				this.SetCurrentValue(XamInputGroup.BorderTypeCornerRadiusProperty, this.Implementation.BorderTypeCornerRadius);
				this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderColorProperty, this.Implementation.BorderTypeFocusBorderColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, this.Implementation.BorderTypeFocusBorderWidth);
				this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, this.Implementation.BorderTypeFocusUnderlineColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, this.Implementation.BorderTypeFocusUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BorderTypeFocusUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, this.Implementation.BorderTypeHoverUnderlineColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, this.Implementation.BorderTypeHoverUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, this.Implementation.BorderTypeHoverUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineColorProperty, this.Implementation.BorderTypeUnderlineColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, this.Implementation.BorderTypeUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, this.Implementation.BorderTypeUnderlineRippleColor);
				this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, this.Implementation.BorderTypeUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, this.Implementation.BorderTypeUnderlineRippleWidth);
				this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineWidthProperty, this.Implementation.BorderTypeUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.BorderWidthProperty, this.Implementation.BorderWidth);
				this.SetCurrentValue(XamInputGroup.BoxTypeBackgroundColorProperty, this.Implementation.BoxTypeBackgroundColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeBorderColorProperty, this.Implementation.BoxTypeBorderColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeBorderWidthProperty, this.Implementation.BoxTypeBorderWidth);
				this.SetCurrentValue(XamInputGroup.BoxTypeContentPaddingProperty, this.Implementation.BoxTypeContentPadding);
				this.SetCurrentValue(XamInputGroup.BoxTypeCornerRadiusProperty, this.Implementation.BoxTypeCornerRadius);
				this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderColorProperty, this.Implementation.BoxTypeFocusBorderColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, this.Implementation.BoxTypeFocusBorderWidth);
				this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, this.Implementation.BoxTypeFocusUnderlineColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, this.Implementation.BoxTypeFocusUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BoxTypeFocusUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, this.Implementation.BoxTypeHoverUnderlineColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, this.Implementation.BoxTypeHoverUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, this.Implementation.BoxTypeHoverUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineColorProperty, this.Implementation.BoxTypeUnderlineColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, this.Implementation.BoxTypeUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, this.Implementation.BoxTypeUnderlineRippleColor);
				this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, this.Implementation.BoxTypeUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, this.Implementation.BoxTypeUnderlineRippleWidth);
				this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineWidthProperty, this.Implementation.BoxTypeUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.ContentPaddingProperty, this.Implementation.ContentPadding);
				this.SetCurrentValue(XamInputGroup.CornerRadiusProperty, this.Implementation.CornerRadius);
				this.SetCurrentValue(XamInputGroup.DensityProperty, this.Implementation.Density);
				// The inner model's enum is converted back to the public enum by its underlying
				// number, the reverse of the conversion in the DisplayType change callback.
				this.SetCurrentValue(XamInputGroup.DisplayTypeProperty, (InputGroupDisplayType)this.Implementation.DisplayType);
				this.SetCurrentValue(XamInputGroup.FocusBorderColorProperty, this.Implementation.FocusBorderColor);
				this.SetCurrentValue(XamInputGroup.FocusBorderWidthProperty, this.Implementation.FocusBorderWidth);
				this.SetCurrentValue(XamInputGroup.FocusUnderlineColorProperty, this.Implementation.FocusUnderlineColor);
				this.SetCurrentValue(XamInputGroup.FocusUnderlineOpacityProperty, this.Implementation.FocusUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, this.Implementation.FocusUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.HoverUnderlineColorProperty, this.Implementation.HoverUnderlineColor);
				this.SetCurrentValue(XamInputGroup.HoverUnderlineOpacityProperty, this.Implementation.HoverUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.HoverUnderlineWidthProperty, this.Implementation.HoverUnderlineWidth);
				// InputHasValue is read-only, so in the middle of the read-write block it is still
				// written through its key.
				this.SetValue(XamInputGroup.InputHasValuePropertyKey, this.Implementation.InputHasValue);
				this.SetCurrentValue(XamInputGroup.IsDisabledProperty, this.Implementation.IsDisabled);
				this.SetCurrentValue(XamInputGroup.IsExpandedProperty, this.Implementation.IsExpanded);
				// IsFocused and IsHovered are read-only and written through their keys, unlike the
				// IsDisabled and IsExpanded entries next to them.
				this.SetValue(XamInputGroup.IsFocusedPropertyKey, this.Implementation.IsFocused);
				this.SetValue(XamInputGroup.IsHoveredPropertyKey, this.Implementation.IsHovered);
				this.SetCurrentValue(XamInputGroup.LineTypeBackgroundColorProperty, this.Implementation.LineTypeBackgroundColor);
				this.SetCurrentValue(XamInputGroup.LineTypeBorderColorProperty, this.Implementation.LineTypeBorderColor);
				this.SetCurrentValue(XamInputGroup.LineTypeBorderWidthProperty, this.Implementation.LineTypeBorderWidth);
				this.SetCurrentValue(XamInputGroup.LineTypeContentPaddingProperty, this.Implementation.LineTypeContentPadding);
				this.SetCurrentValue(XamInputGroup.LineTypeCornerRadiusProperty, this.Implementation.LineTypeCornerRadius);
				this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderColorProperty, this.Implementation.LineTypeFocusBorderColor);
				this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderWidthProperty, this.Implementation.LineTypeFocusBorderWidth);
				this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, this.Implementation.LineTypeFocusUnderlineColor);
				this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, this.Implementation.LineTypeFocusUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, this.Implementation.LineTypeFocusUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, this.Implementation.LineTypeHoverUnderlineColor);
				this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, this.Implementation.LineTypeHoverUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, this.Implementation.LineTypeHoverUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.LineTypeUnderlineColorProperty, this.Implementation.LineTypeUnderlineColor);
				this.SetCurrentValue(XamInputGroup.LineTypeUnderlineOpacityProperty, this.Implementation.LineTypeUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, this.Implementation.LineTypeUnderlineRippleColor);
				this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, this.Implementation.LineTypeUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, this.Implementation.LineTypeUnderlineRippleWidth);
				this.SetCurrentValue(XamInputGroup.LineTypeUnderlineWidthProperty, this.Implementation.LineTypeUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.SearchTypeBackgroundColorProperty, this.Implementation.SearchTypeBackgroundColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeBorderColorProperty, this.Implementation.SearchTypeBorderColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeBorderWidthProperty, this.Implementation.SearchTypeBorderWidth);
				this.SetCurrentValue(XamInputGroup.SearchTypeContentPaddingProperty, this.Implementation.SearchTypeContentPadding);
				this.SetCurrentValue(XamInputGroup.SearchTypeCornerRadiusProperty, this.Implementation.SearchTypeCornerRadius);
				this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderColorProperty, this.Implementation.SearchTypeFocusBorderColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, this.Implementation.SearchTypeFocusBorderWidth);
				this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, this.Implementation.SearchTypeFocusUnderlineColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, this.Implementation.SearchTypeFocusUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, this.Implementation.SearchTypeFocusUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, this.Implementation.SearchTypeHoverUnderlineColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, this.Implementation.SearchTypeHoverUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, this.Implementation.SearchTypeHoverUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineColorProperty, this.Implementation.SearchTypeUnderlineColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, this.Implementation.SearchTypeUnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, this.Implementation.SearchTypeUnderlineRippleColor);
				this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, this.Implementation.SearchTypeUnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, this.Implementation.SearchTypeUnderlineRippleWidth);
				this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineWidthProperty, this.Implementation.SearchTypeUnderlineWidth);
				this.SetCurrentValue(XamInputGroup.UnderlineColorProperty, this.Implementation.UnderlineColor);
				this.SetCurrentValue(XamInputGroup.UnderlineOpacityProperty, this.Implementation.UnderlineOpacity);
				this.SetCurrentValue(XamInputGroup.UnderlineRippleColorProperty, this.Implementation.UnderlineRippleColor);
				this.SetCurrentValue(XamInputGroup.UnderlineRippleOpacityProperty, this.Implementation.UnderlineRippleOpacity);
				this.SetCurrentValue(XamInputGroup.UnderlineRippleWidthProperty, this.Implementation.UnderlineRippleWidth);
				this.SetCurrentValue(XamInputGroup.UnderlineWidthProperty, this.Implementation.UnderlineWidth);
			}
			else
			{
				// Each case refreshes exactly one dependency property from the inner model. A name
				// not listed here changes no dependency property.
				switch (propertyName)
				{
					// Names must match the inner model's property names exactly, because the
					// switch compares ordinal strings.
					case "ActualBackgroundColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualBackgroundColorPropertyKey, this.Implementation.ActualBackgroundColor);
						break;
					case "ActualBorderColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualBorderColorPropertyKey, this.Implementation.ActualBorderColor);
						break;
					case "ActualBorderWidth":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
						break;
					case "ActualContentPadding":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualContentPaddingPropertyKey, this.Implementation.ActualContentPadding);
						break;
					case "ActualCornerRadius":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
						break;
					case "ActualDensity":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualDensityPropertyKey, this.Implementation.ActualDensity);
						break;
					case "ActualFocusBorderColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualFocusBorderColorPropertyKey, this.Implementation.ActualFocusBorderColor);
						break;
					case "ActualFocusBorderWidth":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualFocusBorderWidthPropertyKey, this.Implementation.ActualFocusBorderWidth);
						break;
					case "ActualFocusUnderlineColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualFocusUnderlineColorPropertyKey, this.Implementation.ActualFocusUnderlineColor);
						break;
					case "ActualFocusUnderlineOpacity":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualFocusUnderlineOpacityPropertyKey, this.Implementation.ActualFocusUnderlineOpacity);
						break;
					case "ActualFocusUnderlineRippleOpacity":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityPropertyKey, this.Implementation.ActualFocusUnderlineRippleOpacity);
						break;
					case "ActualHoverUnderlineColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualHoverUnderlineColorPropertyKey, this.Implementation.ActualHoverUnderlineColor);
						break;
					case "ActualHoverUnderlineOpacity":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualHoverUnderlineOpacityPropertyKey, this.Implementation.ActualHoverUnderlineOpacity);
						break;
					case "ActualHoverUnderlineWidth":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualHoverUnderlineWidthPropertyKey, this.Implementation.ActualHoverUnderlineWidth);
						break;
					case "ActualIsExpanded":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualIsExpandedPropertyKey, this.Implementation.ActualIsExpanded);
						break;
					case "ActualUnderlineColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualUnderlineColorPropertyKey, this.Implementation.ActualUnderlineColor);
						break;
					// This is the single Actual* case that uses SetCurrentValue, because this
					// property is registered read-write.
					case "ActualUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.ActualUnderlineOpacityProperty, this.Implementation.ActualUnderlineOpacity);
						break;
					case "ActualUnderlineRippleColor":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualUnderlineRippleColorPropertyKey, this.Implementation.ActualUnderlineRippleColor);
						break;
					case "ActualUnderlineRippleOpacity":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualUnderlineRippleOpacityPropertyKey, this.Implementation.ActualUnderlineRippleOpacity);
						break;
					case "ActualUnderlineRippleWidth":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualUnderlineRippleWidthPropertyKey, this.Implementation.ActualUnderlineRippleWidth);
						break;
					case "ActualUnderlineWidth":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.ActualUnderlineWidthPropertyKey, this.Implementation.ActualUnderlineWidth);
						break;
					case "BackgroundColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BackgroundColorProperty, this.Implementation.BackgroundColor);
						break;
					case "BaseTheme":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BaseThemeProperty, this.Implementation.BaseTheme);
						break;
					case "BorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderColorProperty, this.Implementation.BorderColor);
						break;
					case "BorderTypeBackgroundColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeBackgroundColorProperty, this.Implementation.BorderTypeBackgroundColor);
						break;
					case "BorderTypeBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeBorderColorProperty, this.Implementation.BorderTypeBorderColor);
						break;
					case "BorderTypeBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeBorderWidthProperty, this.Implementation.BorderTypeBorderWidth);
						break;
					case "BorderTypeContentPadding":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeContentPaddingProperty, this.Implementation.BorderTypeContentPadding);
						break;
					case "BorderTypeCornerRadius":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeCornerRadiusProperty, this.Implementation.BorderTypeCornerRadius);
						break;
					case "BorderTypeFocusBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderColorProperty, this.Implementation.BorderTypeFocusBorderColor);
						break;
					case "BorderTypeFocusBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, this.Implementation.BorderTypeFocusBorderWidth);
						break;
					case "BorderTypeFocusUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, this.Implementation.BorderTypeFocusUnderlineColor);
						break;
					case "BorderTypeFocusUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, this.Implementation.BorderTypeFocusUnderlineOpacity);
						break;
					case "BorderTypeFocusUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BorderTypeFocusUnderlineRippleOpacity);
						break;
					case "BorderTypeHoverUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, this.Implementation.BorderTypeHoverUnderlineColor);
						break;
					case "BorderTypeHoverUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, this.Implementation.BorderTypeHoverUnderlineOpacity);
						break;
					case "BorderTypeHoverUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, this.Implementation.BorderTypeHoverUnderlineWidth);
						break;
					case "BorderTypeUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineColorProperty, this.Implementation.BorderTypeUnderlineColor);
						break;
					case "BorderTypeUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, this.Implementation.BorderTypeUnderlineOpacity);
						break;
					case "BorderTypeUnderlineRippleColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, this.Implementation.BorderTypeUnderlineRippleColor);
						break;
					case "BorderTypeUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, this.Implementation.BorderTypeUnderlineRippleOpacity);
						break;
					case "BorderTypeUnderlineRippleWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, this.Implementation.BorderTypeUnderlineRippleWidth);
						break;
					case "BorderTypeUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderTypeUnderlineWidthProperty, this.Implementation.BorderTypeUnderlineWidth);
						break;
					case "BorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BorderWidthProperty, this.Implementation.BorderWidth);
						break;
					case "BoxTypeBackgroundColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeBackgroundColorProperty, this.Implementation.BoxTypeBackgroundColor);
						break;
					case "BoxTypeBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeBorderColorProperty, this.Implementation.BoxTypeBorderColor);
						break;
					case "BoxTypeBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeBorderWidthProperty, this.Implementation.BoxTypeBorderWidth);
						break;
					case "BoxTypeContentPadding":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeContentPaddingProperty, this.Implementation.BoxTypeContentPadding);
						break;
					case "BoxTypeCornerRadius":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeCornerRadiusProperty, this.Implementation.BoxTypeCornerRadius);
						break;
					case "BoxTypeFocusBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderColorProperty, this.Implementation.BoxTypeFocusBorderColor);
						break;
					case "BoxTypeFocusBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, this.Implementation.BoxTypeFocusBorderWidth);
						break;
					case "BoxTypeFocusUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, this.Implementation.BoxTypeFocusUnderlineColor);
						break;
					case "BoxTypeFocusUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, this.Implementation.BoxTypeFocusUnderlineOpacity);
						break;
					case "BoxTypeFocusUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, this.Implementation.BoxTypeFocusUnderlineRippleOpacity);
						break;
					case "BoxTypeHoverUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, this.Implementation.BoxTypeHoverUnderlineColor);
						break;
					case "BoxTypeHoverUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, this.Implementation.BoxTypeHoverUnderlineOpacity);
						break;
					case "BoxTypeHoverUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, this.Implementation.BoxTypeHoverUnderlineWidth);
						break;
					case "BoxTypeUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineColorProperty, this.Implementation.BoxTypeUnderlineColor);
						break;
					case "BoxTypeUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, this.Implementation.BoxTypeUnderlineOpacity);
						break;
					case "BoxTypeUnderlineRippleColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, this.Implementation.BoxTypeUnderlineRippleColor);
						break;
					case "BoxTypeUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, this.Implementation.BoxTypeUnderlineRippleOpacity);
						break;
					case "BoxTypeUnderlineRippleWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, this.Implementation.BoxTypeUnderlineRippleWidth);
						break;
					case "BoxTypeUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.BoxTypeUnderlineWidthProperty, this.Implementation.BoxTypeUnderlineWidth);
						break;
					case "ContentPadding":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.ContentPaddingProperty, this.Implementation.ContentPadding);
						break;
					case "CornerRadius":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.CornerRadiusProperty, this.Implementation.CornerRadius);
						break;
					case "Density":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.DensityProperty, this.Implementation.Density);
						break;
					// The same numeric enum conversion as in the refresh-all branch applies here.
					case "DisplayType":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.DisplayTypeProperty, (InputGroupDisplayType)this.Implementation.DisplayType);
						break;
					case "FocusBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.FocusBorderColorProperty, this.Implementation.FocusBorderColor);
						break;
					case "FocusBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.FocusBorderWidthProperty, this.Implementation.FocusBorderWidth);
						break;
					case "FocusUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.FocusUnderlineColorProperty, this.Implementation.FocusUnderlineColor);
						break;
					case "FocusUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.FocusUnderlineOpacityProperty, this.Implementation.FocusUnderlineOpacity);
						break;
					case "FocusUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, this.Implementation.FocusUnderlineRippleOpacity);
						break;
					case "HoverUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.HoverUnderlineColorProperty, this.Implementation.HoverUnderlineColor);
						break;
					case "HoverUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.HoverUnderlineOpacityProperty, this.Implementation.HoverUnderlineOpacity);
						break;
					case "HoverUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.HoverUnderlineWidthProperty, this.Implementation.HoverUnderlineWidth);
						break;
					// InputHasValue has no public setter, so only this path and the refresh-all
					// branch can change it.
					case "InputHasValue":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.InputHasValuePropertyKey, this.Implementation.InputHasValue);
						break;
					case "IsDisabled":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.IsDisabledProperty, this.Implementation.IsDisabled);
						break;
					case "IsExpanded":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.IsExpandedProperty, this.Implementation.IsExpanded);
						break;
					case "IsFocused":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.IsFocusedPropertyKey, this.Implementation.IsFocused);
						break;
					case "IsHovered":
						// Update read-only dependency property
						this.SetValue(XamInputGroup.IsHoveredPropertyKey, this.Implementation.IsHovered);
						break;
					case "LineTypeBackgroundColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeBackgroundColorProperty, this.Implementation.LineTypeBackgroundColor);
						break;
					case "LineTypeBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeBorderColorProperty, this.Implementation.LineTypeBorderColor);
						break;
					case "LineTypeBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeBorderWidthProperty, this.Implementation.LineTypeBorderWidth);
						break;
					case "LineTypeContentPadding":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeContentPaddingProperty, this.Implementation.LineTypeContentPadding);
						break;
					case "LineTypeCornerRadius":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeCornerRadiusProperty, this.Implementation.LineTypeCornerRadius);
						break;
					case "LineTypeFocusBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderColorProperty, this.Implementation.LineTypeFocusBorderColor);
						break;
					case "LineTypeFocusBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeFocusBorderWidthProperty, this.Implementation.LineTypeFocusBorderWidth);
						break;
					case "LineTypeFocusUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, this.Implementation.LineTypeFocusUnderlineColor);
						break;
					case "LineTypeFocusUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, this.Implementation.LineTypeFocusUnderlineOpacity);
						break;
					case "LineTypeFocusUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, this.Implementation.LineTypeFocusUnderlineRippleOpacity);
						break;
					case "LineTypeHoverUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, this.Implementation.LineTypeHoverUnderlineColor);
						break;
					case "LineTypeHoverUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, this.Implementation.LineTypeHoverUnderlineOpacity);
						break;
					case "LineTypeHoverUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, this.Implementation.LineTypeHoverUnderlineWidth);
						break;
					case "LineTypeUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeUnderlineColorProperty, this.Implementation.LineTypeUnderlineColor);
						break;
					case "LineTypeUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeUnderlineOpacityProperty, this.Implementation.LineTypeUnderlineOpacity);
						break;
					case "LineTypeUnderlineRippleColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, this.Implementation.LineTypeUnderlineRippleColor);
						break;
					case "LineTypeUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, this.Implementation.LineTypeUnderlineRippleOpacity);
						break;
					case "LineTypeUnderlineRippleWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, this.Implementation.LineTypeUnderlineRippleWidth);
						break;
					case "LineTypeUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.LineTypeUnderlineWidthProperty, this.Implementation.LineTypeUnderlineWidth);
						break;
					case "SearchTypeBackgroundColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeBackgroundColorProperty, this.Implementation.SearchTypeBackgroundColor);
						break;
					case "SearchTypeBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeBorderColorProperty, this.Implementation.SearchTypeBorderColor);
						break;
					case "SearchTypeBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeBorderWidthProperty, this.Implementation.SearchTypeBorderWidth);
						break;
					case "SearchTypeContentPadding":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeContentPaddingProperty, this.Implementation.SearchTypeContentPadding);
						break;
					case "SearchTypeCornerRadius":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeCornerRadiusProperty, this.Implementation.SearchTypeCornerRadius);
						break;
					case "SearchTypeFocusBorderColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderColorProperty, this.Implementation.SearchTypeFocusBorderColor);
						break;
					case "SearchTypeFocusBorderWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, this.Implementation.SearchTypeFocusBorderWidth);
						break;
					case "SearchTypeFocusUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, this.Implementation.SearchTypeFocusUnderlineColor);
						break;
					case "SearchTypeFocusUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, this.Implementation.SearchTypeFocusUnderlineOpacity);
						break;
					case "SearchTypeFocusUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, this.Implementation.SearchTypeFocusUnderlineRippleOpacity);
						break;
					case "SearchTypeHoverUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, this.Implementation.SearchTypeHoverUnderlineColor);
						break;
					case "SearchTypeHoverUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, this.Implementation.SearchTypeHoverUnderlineOpacity);
						break;
					case "SearchTypeHoverUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, this.Implementation.SearchTypeHoverUnderlineWidth);
						break;
					case "SearchTypeUnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineColorProperty, this.Implementation.SearchTypeUnderlineColor);
						break;
					case "SearchTypeUnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, this.Implementation.SearchTypeUnderlineOpacity);
						break;
					case "SearchTypeUnderlineRippleColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, this.Implementation.SearchTypeUnderlineRippleColor);
						break;
					case "SearchTypeUnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, this.Implementation.SearchTypeUnderlineRippleOpacity);
						break;
					case "SearchTypeUnderlineRippleWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, this.Implementation.SearchTypeUnderlineRippleWidth);
						break;
					case "SearchTypeUnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.SearchTypeUnderlineWidthProperty, this.Implementation.SearchTypeUnderlineWidth);
						break;
					case "UnderlineColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.UnderlineColorProperty, this.Implementation.UnderlineColor);
						break;
					case "UnderlineOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.UnderlineOpacityProperty, this.Implementation.UnderlineOpacity);
						break;
					case "UnderlineRippleColor":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.UnderlineRippleColorProperty, this.Implementation.UnderlineRippleColor);
						break;
					case "UnderlineRippleOpacity":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.UnderlineRippleOpacityProperty, this.Implementation.UnderlineRippleOpacity);
						break;
					case "UnderlineRippleWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.UnderlineRippleWidthProperty, this.Implementation.UnderlineRippleWidth);
						break;
					case "UnderlineWidth":
						// Update read-write dependency property
						this.SetCurrentValue(XamInputGroup.UnderlineWidthProperty, this.Implementation.UnderlineWidth);
						break;
				}
			}			 

			// The second pass raises plain INotifyPropertyChanged notifications, which run after
			// the dependency properties above have been updated.
			if (string.IsNullOrEmpty(propertyName))
			{ 
				// Inform WPF that all *non*-dependency properties have changed.
				this.OnPropertyChanged("");
			}
			else
			{
				// Names not in this list, whether internal to the inner model or unknown, produce
				// no PropertyChanged event on the wrapper.
				switch (propertyName)
				{
					case "ActualBackgroundColor":
					case "ActualBorderColor":
					case "ActualBorderWidth":
					case "ActualContentPadding":
					case "ActualCornerRadius":
					case "ActualDensity":
					case "ActualFocusBorderColor":
					case "ActualFocusBorderWidth":
					case "ActualFocusUnderlineColor":
					case "ActualFocusUnderlineOpacity":
					case "ActualFocusUnderlineRippleOpacity":
					case "ActualHoverUnderlineColor":
					case "ActualHoverUnderlineOpacity":
					case "ActualHoverUnderlineWidth":
					case "ActualIsExpanded":
					case "ActualUnderlineColor":
					case "ActualUnderlineOpacity":
					case "ActualUnderlineRippleColor":
					case "ActualUnderlineRippleOpacity":
					case "ActualUnderlineRippleWidth":
					case "ActualUnderlineWidth":
					case "BackgroundColor":
					case "BaseTheme":
					case "BorderColor":
					case "BorderTypeBackgroundColor":
					case "BorderTypeBorderColor":
					case "BorderTypeBorderWidth":
					case "BorderTypeContentPadding":
					case "BorderTypeCornerRadius":
					case "BorderTypeFocusBorderColor":
					case "BorderTypeFocusBorderWidth":
					case "BorderTypeFocusUnderlineColor":
					case "BorderTypeFocusUnderlineOpacity":
					case "BorderTypeFocusUnderlineRippleOpacity":
					case "BorderTypeHoverUnderlineColor":
					case "BorderTypeHoverUnderlineOpacity":
					case "BorderTypeHoverUnderlineWidth":
					case "BorderTypeUnderlineColor":
					case "BorderTypeUnderlineOpacity":
					case "BorderTypeUnderlineRippleColor":
					case "BorderTypeUnderlineRippleOpacity":
					case "BorderTypeUnderlineRippleWidth":
					case "BorderTypeUnderlineWidth":
					case "BorderWidth":
					case "BoxTypeBackgroundColor":
					case "BoxTypeBorderColor":
					case "BoxTypeBorderWidth":
					case "BoxTypeContentPadding":
					case "BoxTypeCornerRadius":
					case "BoxTypeFocusBorderColor":
					case "BoxTypeFocusBorderWidth":
					case "BoxTypeFocusUnderlineColor":
					case "BoxTypeFocusUnderlineOpacity":
					case "BoxTypeFocusUnderlineRippleOpacity":
					case "BoxTypeHoverUnderlineColor":
					case "BoxTypeHoverUnderlineOpacity":
					case "BoxTypeHoverUnderlineWidth":
					case "BoxTypeUnderlineColor":
					case "BoxTypeUnderlineOpacity":
					case "BoxTypeUnderlineRippleColor":
					case "BoxTypeUnderlineRippleOpacity":
					case "BoxTypeUnderlineRippleWidth":
					case "BoxTypeUnderlineWidth":
					case "ContentPadding":
					case "CornerRadius":
					case "Density":
					case "DisplayType":
					case "FocusBorderColor":
					case "FocusBorderWidth":
					case "FocusUnderlineColor":
					case "FocusUnderlineOpacity":
					case "FocusUnderlineRippleOpacity":
					case "HoverUnderlineColor":
					case "HoverUnderlineOpacity":
					case "HoverUnderlineWidth":
					case "InputHasValue":
					// Inputs has no dependency property, so this notification is the only signal
					// bindings get when the inner model replaces its collection.
					case "Inputs":
					case "IsDisabled":
					case "IsExpanded":
					case "IsFocused":
					case "IsHovered":
					case "LineTypeBackgroundColor":
					case "LineTypeBorderColor":
					case "LineTypeBorderWidth":
					case "LineTypeContentPadding":
					case "LineTypeCornerRadius":
					case "LineTypeFocusBorderColor":
					case "LineTypeFocusBorderWidth":
					case "LineTypeFocusUnderlineColor":
					case "LineTypeFocusUnderlineOpacity":
					case "LineTypeFocusUnderlineRippleOpacity":
					case "LineTypeHoverUnderlineColor":
					case "LineTypeHoverUnderlineOpacity":
					case "LineTypeHoverUnderlineWidth":
					case "LineTypeUnderlineColor":
					case "LineTypeUnderlineOpacity":
					case "LineTypeUnderlineRippleColor":
					case "LineTypeUnderlineRippleOpacity":
					case "LineTypeUnderlineRippleWidth":
					case "LineTypeUnderlineWidth":
					case "SearchTypeBackgroundColor":
					case "SearchTypeBorderColor":
					case "SearchTypeBorderWidth":
					case "SearchTypeContentPadding":
					case "SearchTypeCornerRadius":
					case "SearchTypeFocusBorderColor":
					case "SearchTypeFocusBorderWidth":
					case "SearchTypeFocusUnderlineColor":
					case "SearchTypeFocusUnderlineOpacity":
					case "SearchTypeFocusUnderlineRippleOpacity":
					case "SearchTypeHoverUnderlineColor":
					case "SearchTypeHoverUnderlineOpacity":
					case "SearchTypeHoverUnderlineWidth":
					case "SearchTypeUnderlineColor":
					case "SearchTypeUnderlineOpacity":
					case "SearchTypeUnderlineRippleColor":
					case "SearchTypeUnderlineRippleOpacity":
					case "SearchTypeUnderlineRippleWidth":
					case "SearchTypeUnderlineWidth":
					case "UnderlineColor":
					case "UnderlineOpacity":
					case "UnderlineRippleColor":
					case "UnderlineRippleOpacity":
					case "UnderlineRippleWidth":
					// The list is a fall-through group, so every listed name reaches the single
					// OnPropertyChanged call below.
					case "UnderlineWidth":

						// Inform WPF that the modified implementation property corresponds to a *non*-dependency property
						// Note: WPF's two-way bindings depend on this notification to sync with the 
						//       control since their source is the native control property instead of
						//       a dependency property.
						this.OnPropertyChanged(propertyName);
						break;
				}
			} 
		}
		#endregion //OnImplementation_PropertyChanged

		#region ExportSerializedVisualModel

		/// <summary>
		/// Exports visual model of the InputGroup as a string.
		/// </summary>
		/// <returns>
		/// Exported model as a string.
		/// </returns>
		public string ExportSerializedVisualModel()
		{
			// The export is produced entirely by the inner model. This control adds nothing to the
			// string.
			return this.Implementation.ExportSerializedVisualModel();
		}
		#endregion //ExportSerializedVisualModel

		#region ExportVisualModel

		/// <summary>
		/// Exports visual model of the InputGroup.
		/// </summary>
		/// <returns>
		/// Exported model.
		/// </returns>
		public Infragistics.Controls.Inputs.ExportData.InputGroupVisualModelExport ExportVisualModel()
		{
			// The inner model's export object is returned as is, without wrapping.
			return this.Implementation.ExportVisualModel();
		}
		#endregion //ExportVisualModel

		#region OnAttachedToUI
		/// <summary>
		/// Called when the control is attached to the UI.
		/// </summary>
		public void OnAttachedToUI()
		{
			// This is the same call the Loaded handler makes. Calling it by hand as well attaches
			// the inner model again.
			this.Implementation.OnAttachedToUI();
		}
		#endregion //OnAttachedToUI

		#region OnCreateImplementation
		private void OnCreateImplementation()
		{
			// This lets WPF find the default style, and with it the template that supplies
			// PART_CONTENT, under this type's key.
			this.DefaultStyleKey = typeof(XamInputGroup);

			// The events are attached on the instance, so each control gets its own handlers and
			// no static registration is involved.
			this.SizeChanged += this.XamInputGroup_SizeChanged;
			this.Loaded += this.XamInputGroup_Loaded;
			this.Unloaded += this.XamInputGroup_Unloaded;
			// The grid has to exist before ProvideContainer, because the inner model keeps it as
			// the panel it fills with child elements.
			this._contentGrid = new Grid();
			// The container is given to the inner model before any template is applied. The model
			// can build its visuals in the grid before the grid is shown.
			this._implementation.ProvideContainer(this._contentGrid);

		}
		#endregion //OnCreateImplementation

		#region OnDetachedFromUI
		/// <summary>
		/// Called when the control is detached from the UI.
		/// </summary>
		public void OnDetachedFromUI()
		{
			// This is the same call the Unloaded handler makes, so calling it by hand plus an
			// Unloaded event detaches the inner model twice.
			this.Implementation.OnDetachedFromUI();
		}
		#endregion //OnDetachedFromUI

		#region OnImplementation_PropertyChangedImpl
		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// A notification for the property currently being pushed into the inner model is
			// dropped. Copying it back would re-enter the same dependency property's change
			// callback. A null name never matches a non-null property in progress, so refresh-all
			// still runs during a setter.
			if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
				return;
			// Every other name, including other properties the model changed as a side effect of
			// the set, is synced back.
			OnImplementation_PropertyChanged(e.PropertyName);
		}
		#endregion //OnImplementation_PropertyChangedImpl

		#region ProvideContainer
		/// <summary>
		/// Called when the control has provided visual structure to child elements.
		/// </summary>
		/// <param name="container">A panel to be used by child elements.</param>
		public void ProvideContainer(object container)
		{
			// This replaces the grid given to the inner model during construction only as far as
			// the inner model handles it. OnApplyTemplate still places the original grid into the
			// template.
			this.Implementation.ProvideContainer(container);
		}
		#endregion //ProvideContainer

		#region SetInnerProperty

		/// <summary>
		/// Sets the inner property of a dependencyproperty.
		/// </summary>
		/// <param name="d">The Dependency object</param>
		/// <param name="newValue">NewValue</param>
		/// <param name="setter">Setter Action</param>
		/// <param name="propertyName">Name of property setting</param>
		internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : XamInputGroup
		{
			// The previous name is saved instead of cleared, so nested setters work. If a setter
			// causes another dependency property to change, the outer name comes back when the
			// inner call finishes.
			var prev = d._innerPropertyBeingSet;
			// Only one name is suppressed at a time. During a nested call, only the innermost
			// property's echo is ignored.
			d._innerPropertyBeingSet = propertyName;
			// The field is plain and unsynchronized. It works only because dependency property
			// callbacks run on the thread that owns the control.
			try
			{
				// Any property-changed event the inner model raises synchronously during this call
				// is checked against the name set above.
				setter(d, newValue);
			}
			finally
			{
				// The finally block restores the previous name even when the setter throws.
				// Otherwise a failed set would leave one property's notifications permanently
				// ignored.
				d._innerPropertyBeingSet = prev;
			}
		}
		#endregion //SetInnerProperty

		#endregion //Methods
	}
}
