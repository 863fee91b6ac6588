/*
 * Hosts a ButtonGroup implementation object inside a WPF Control and exposes its settings as
 * dependency properties and its notifications as .NET events. When a writable property changes, a
 * registered callback pushes the new value into the implementation through SetInnerProperty.
 * Notifications from the implementation come back through OnImplementation_PropertyChangedImpl,
 * which updates the matching dependency property and then raises this control's PropertyChanged.
 * The shared field _innerPropertyBeingSet drops the echo of a value that is being pushed.
 * SelectionChanged is relayed only while it has subscribers, and the implementation's container
 * Grid is placed by OnApplyTemplate in the template part PART_CONTENT.
 */
namespace Infragistics.Controls.Inputs
{
	using System;
	using System.Windows;
	using System.Windows.Controls;
	using System.ComponentModel;
	using Infragistics.Controls.Inputs.Implementation;
	using System.Windows.Media;
	using Infragistics.Controls.Theming.Implementation;
	using System.Runtime.CompilerServices;
	using Infragistics.Controls.Inputs.ExportData;


	/// <summary>
	/// Represents a XamButtonGroup.
	/// </summary>
	[System.Windows.Markup.ContentPropertyAttribute("Buttons")]
	public class XamButtonGroup : System.Windows.Controls.Control, System.ComponentModel.INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
	{
		/// <summary>
		/// Implementation object that holds the actual state. The writable properties, the Buttons
		/// collection, selection events, exports and the attach, detach and container calls are all
		/// forwarded to it. Because the field is readonly, it stays fixed for the life of this
		/// control, and the constructor gives it a back reference through ExternalObject.
		/// </summary>
		internal readonly Infragistics.Controls.Inputs.Implementation.ButtonGroup _implementation;
		/// <summary>
		/// Name of the property that SetInnerProperty is currently pushing into the implementation,
		/// or null when no push is running. OnImplementation_PropertyChangedImpl drops any
		/// notification whose name matches it, so a value just written into the implementation is
		/// not copied straight back into the dependency property it came from. Notifications with
		/// other names still pass during a push, which is how recalculated values such as the
		/// Actual properties reach the control. Being protected, subclasses can read and write it
		/// too.
		/// </summary>
		protected string _innerPropertyBeingSet = null;
		/// <summary>
		/// Backing delegate for the PropertyChanged event. The explicit accessors combine handlers
		/// into it and OnPropertyChanged invokes it. It is null while nobody listens, and raising
		/// is then skipped.
		/// </summary>
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		/// <summary>
		/// Backing delegate for SelectionChanged. Its change between null and non-null, not the
		/// number of handlers, decides whether this control is subscribed to the implementation's
		/// own SelectionChanged event.
		/// </summary>
		private Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventHandler _selectionChanged;
		/// <summary>
		/// Container handed to the implementation once, during construction. It is created before
		/// any template exists and survives template changes. OnApplyTemplate moves this same
		/// instance into each new PART_CONTENT part.
		/// </summary>
		private Grid _contentGrid;

		/// <summary>
		/// Initializes a new instance of the <see cref="XamButtonGroup"/> class.
		/// </summary>
		public XamButtonGroup() : this(new ButtonGroup())
		{
		}

		/// <summary>
		/// Binds this control to a given implementation; the public parameterless constructor
		/// passes a new ButtonGroup. The order of steps matters. The back reference and the
		/// notification handler are in place before OnCreateImplementation hands over the
		/// container, so any notification the implementation raises while receiving it already
		/// reaches this control.
		/// </summary>
		internal XamButtonGroup(Infragistics.Controls.Inputs.Implementation.ButtonGroup impl)
		{
			this._implementation = impl;
			// Points the implementation back at this control. This is the reverse direction of the
			// Implementation property and of IWidgetExternalObject.InternalObject.
			this._implementation.ExternalObject = this;
			// The implementation is viewed as INotifyPropertyChanged so its PropertyChanged can be
			// handled. The handler attached below is the only path by which implementation-side
			// changes reach the dependency properties and this control's own PropertyChanged.
			System.ComponentModel.INotifyPropertyChanged impl_notify_prop = this._implementation;
			if (impl_notify_prop != null)
				impl_notify_prop.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);

			// Sets the default style key and creates and provides the content grid; this runs only
			// after the handler above is attached.
			this.OnCreateImplementation();
		}

		/// <summary>
		/// Identifies the <see cref="ActualDensity"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualDensityPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualDensity",
						typeof(Infragistics.Controls.Theming.Implementation.ControlDisplayDensity),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal,
						null);
		/// <summary>
		/// Identifies the <see cref="ActualDensity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only mirror of the implementation's ActualDensity. Only this class holds the key,
		/// so outside code can read or bind to it but cannot set it. It shows the registered
		/// default, ControlDisplayDensity.Minimal, until OnImplementation_PropertyChanged copies a
		/// value in. That happens for an ActualDensity notification or for a full refresh signalled
		/// by a null or empty name.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
		{
			// GetValue returns the last copied value rather than querying the implementation, so
			// it can lag behind the implementation until the next notification arrives.
			get { return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)(this.GetValue(ActualDensityProperty)); }

			// Writing must go through the key, because WPF rejects SetValue on a read-only
			// property when given only the public identifier. OnImplementation_PropertyChanged
			// writes through the key directly in the same way.
			private set { this.SetValue(ActualDensityPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemBackgroundColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemBackgroundColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemBackgroundColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemBackgroundColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemBackgroundColorProperty = ActualItemBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only brush mirrored from the implementation. Its default comes from
		/// ThemeResolver.ResolveBrush, called with ButtonGroup._initialTheme and two default
		/// brushes of ButtonGroup, and is evaluated once when the type is initialized. A dependency
		/// property default is fixed at registration, so later theme changes reach this property
		/// only as notifications from the implementation.
		/// </summary>
		public System.Windows.Media.Brush ActualItemBackgroundColor
		{
			// The cast to Brush accepts null as well as any Brush instance stored by the last
			// copy.
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemBackgroundColorProperty)); }

			// Every private key field in this class is declared above its public identifier field
			// and must stay so. Static initializers run in textual order and the identifier reads
			// the key's DependencyProperty, so reversing the two would dereference a null key
			// during type initialization.
			private set { this.SetValue(ActualItemBackgroundColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemBorderColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemBorderColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemBorderColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemBorderColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemBorderColorProperty = ActualItemBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Border brush mirror, refreshed by the ActualItemBorderColor case of
		/// OnImplementation_PropertyChanged. The same name is then raised on PropertyChanged, so
		/// listeners reading this property see the new value.
		/// </summary>
		public System.Windows.Media.Brush ActualItemBorderColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemBorderColorProperty)); }

			private set { this.SetValue(ActualItemBorderColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemBorderWidth"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemBorderWidthPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemBorderWidth",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemBorderWidth, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemBorderWidth),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemBorderWidthProperty = ActualItemBorderWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Border width mirror. Because it is a double, its default comes from
		/// ThemeResolver.ResolveDouble rather than ResolveBrush. Values are stored boxed, and the
		/// getter's unboxing cast needs the stored object to be exactly a double. WPF enforces that
		/// on SetValue because the property is registered as double.
		/// </summary>
		public double ActualItemBorderWidth
		{
			get { return (double)(this.GetValue(ActualItemBorderWidthProperty)); }

			private set { this.SetValue(ActualItemBorderWidthPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemCornerRadius"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemCornerRadiusPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemCornerRadius",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemCornerRadius, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemCornerRadius),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemCornerRadiusProperty = ActualItemCornerRadiusPropertyKey.DependencyProperty;

		/// <summary>
		/// Corner radius mirror, held as a single double rather than a WPF CornerRadius structure.
		/// Its default and updates follow the same path as ActualItemBorderWidth.
		/// </summary>
		public double ActualItemCornerRadius
		{
			get { return (double)(this.GetValue(ActualItemCornerRadiusProperty)); }

			private set { this.SetValue(ActualItemCornerRadiusPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemDisabledBackgroundColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemDisabledBackgroundColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemDisabledBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemDisabledBackgroundColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemDisabledBackgroundColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemDisabledBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemDisabledBackgroundColorProperty = ActualItemDisabledBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the implementation's disabled background brush. Like the other Actual brushes,
		/// it is written only by OnImplementation_PropertyChanged, either in its own named case or
		/// in the full refresh.
		/// </summary>
		public System.Windows.Media.Brush ActualItemDisabledBackgroundColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemDisabledBackgroundColorProperty)); }

			private set { this.SetValue(ActualItemDisabledBackgroundColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemDisabledBorderColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemDisabledBorderColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemDisabledBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemDisabledBorderColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemDisabledBorderColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemDisabledBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemDisabledBorderColorProperty = ActualItemDisabledBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the disabled border brush. Its name appears in both switches of
		/// OnImplementation_PropertyChanged: the first copies the value and the second raises
		/// PropertyChanged. A notification name that appears in only one of the two switches
		/// updates only one side.
		/// </summary>
		public System.Windows.Media.Brush ActualItemDisabledBorderColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemDisabledBorderColorProperty)); }

			private set { this.SetValue(ActualItemDisabledBorderColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemDisabledTextColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemDisabledTextColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemDisabledTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemDisabledTextColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemDisabledTextColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemDisabledTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemDisabledTextColorProperty = ActualItemDisabledTextColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the disabled text brush. Its default is resolved from the same initial theme
		/// as the other Actual brushes, with its own pair of default constants.
		/// </summary>
		public System.Windows.Media.Brush ActualItemDisabledTextColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemDisabledTextColorProperty)); }

			private set { this.SetValue(ActualItemDisabledTextColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemHoverBackgroundColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemHoverBackgroundColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemHoverBackgroundColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemHoverBackgroundColorProperty = ActualItemHoverBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the hover background brush. A full refresh, signalled by an empty notification
		/// name, rewrites this and every other Actual property through its key whether or not the
		/// value changed. WPF then reports a change only for values that actually differ.
		/// </summary>
		public System.Windows.Media.Brush ActualItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemHoverBackgroundColorProperty)); }

			private set { this.SetValue(ActualItemHoverBackgroundColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemHoverTextColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemHoverTextColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemHoverTextColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemHoverTextColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemHoverTextColorProperty = ActualItemHoverTextColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the hover text brush. Setting the matching writable property never writes here
		/// directly. The value arrives only if the implementation reports an
		/// ActualItemHoverTextColor change.
		/// </summary>
		public System.Windows.Media.Brush ActualItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemHoverTextColorProperty)); }

			private set { this.SetValue(ActualItemHoverTextColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualItemTextColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemTextColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemTextColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemTextColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualItemTextColorProperty = ActualItemTextColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the text brush. During a push of, say, ItemTextColor, _innerPropertyBeingSet
		/// holds ItemTextColor. An ActualItemTextColor notification raised in the meantime
		/// therefore still passes the echo filter and lands here.
		/// </summary>
		public System.Windows.Media.Brush ActualItemTextColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualItemTextColorProperty)); }

			private set { this.SetValue(ActualItemTextColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemBackgroundColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualSelectedItemBackgroundColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemBackgroundColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemBackgroundColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualSelectedItemBackgroundColorProperty = ActualSelectedItemBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the selected background brush. Its default uses the same resolver and initial
		/// theme as the unselected brushes, with its own pair of default constants.
		/// </summary>
		public System.Windows.Media.Brush ActualSelectedItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualSelectedItemBackgroundColorProperty)); }

			private set { this.SetValue(ActualSelectedItemBackgroundColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualSelectedItemHoverBackgroundColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualSelectedItemHoverBackgroundColorProperty = ActualSelectedItemHoverBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the selected hover background brush. It is read-only to outside code because
		/// the key field is private.
		/// </summary>
		public System.Windows.Media.Brush ActualSelectedItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualSelectedItemHoverBackgroundColorProperty)); }

			private set { this.SetValue(ActualSelectedItemHoverBackgroundColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemHoverTextColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualSelectedItemHoverTextColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemHoverTextColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemHoverTextColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualSelectedItemHoverTextColorProperty = ActualSelectedItemHoverTextColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the selected hover text brush, copied in by the
		/// ActualSelectedItemHoverTextColor case or by the full refresh.
		/// </summary>
		public System.Windows.Media.Brush ActualSelectedItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualSelectedItemHoverTextColorProperty)); }

			private set { this.SetValue(ActualSelectedItemHoverTextColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemTextColor"/> dependency property.
		/// </summary>
		private static readonly DependencyPropertyKey ActualSelectedItemTextColorPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemTextColor, Infragistics.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemTextColor),
						null);
		/// <summary>
		/// Identifies the <see cref="ActualSelectedItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualSelectedItemTextColorProperty = ActualSelectedItemTextColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Mirror of the selected text brush and the last of the Actual properties. The properties
		/// after it are writable and are synchronised in both directions.
		/// </summary>
		public System.Windows.Media.Brush ActualSelectedItemTextColor
		{
			get { return (System.Windows.Media.Brush)(this.GetValue(ActualSelectedItemTextColorProperty)); }

			private set { this.SetValue(ActualSelectedItemTextColorPropertyKey, value); }
		}

		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty =
			DependencyPropertyUtilities.Register("BaseTheme",
						typeof(Infragistics.Controls.Theming.Implementation.BaseControlTheme),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Theming.Implementation.BaseControlTheme.Default,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Runs when BaseTheme's effective value changes. SetInnerProperty
							// records the name BaseTheme while the lambda runs, so a BaseTheme
							// notification from the implementation during that time is dropped
							// instead of being written back. Notifications with other names still
							// come through. The string must match the implementation's
							// notification name exactly, or the echo is not recognised.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								// Unboxes the new value as BaseControlTheme; the property is
								// registered with that type, so WPF has already rejected values of
								// other types.
								c.Implementation.BaseTheme = (Infragistics.Controls.Theming.Implementation.BaseControlTheme)v;
								}, "BaseTheme");

						});

		/// <summary>
		/// Writable theme setting with default BaseControlTheme.Default, forwarded to the
		/// implementation whenever its effective value changes.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get { return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(BaseThemeProperty); }
			// SetValue stores a local value, which replaces a one-way binding on this property.
			// The reverse direction uses SetCurrentValue instead, which changes the value while
			// keeping any binding or local value source in place.
			set { this.SetValue(BaseThemeProperty, value); }
		}

		[System.Runtime.CompilerServices.JsonAPITreatAsCollectionAttribute]
		public Infragistics.Controls.Inputs.ButtonGroupButtonCollection Buttons
		{
			// The collection lives in the implementation. Each read converts it through
			// WidgetUtilities.ToExternalObject and casts the result to
			// ButtonGroupButtonCollection. There is no setter, so XAML child elements routed here
			// by the class's ContentProperty attribute are added to the existing collection rather
			// than replacing it.
			get { return (Infragistics.Controls.Inputs.ButtonGroupButtonCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this.Implementation.Buttons); }
		}

		/// <summary>
		/// Identifies the <see cref="Density"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DensityProperty =
			DependencyPropertyUtilities.Register("Density",
						typeof(Infragistics.Controls.Theming.Implementation.ControlDisplayDensity),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Example: setting Density to a new value runs SetValue and then this
							// callback. SetInnerProperty sets _innerPropertyBeingSet to Density,
							// assigns the implementation, and then restores the previous value,
							// null. A Density notification from the implementation in that window
							// is dropped, so this path raises no PropertyChanged for Density. An
							// ActualDensity notification passes, is copied through
							// ActualDensityPropertyKey, and is re-raised.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								// Unboxed as ControlDisplayDensity, the type the property is
								// registered with.
								c.Implementation.Density = (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)v;
								}, "Density");

						});

		/// <summary>
		/// Requested density, default Minimal. ActualDensity separately mirrors the value the
		/// implementation reports.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get { return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(DensityProperty); }
			set { this.SetValue(DensityProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="DisplayType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DisplayTypeProperty =
			DependencyPropertyUtilities.Register("DisplayType",
						typeof(Infragistics.Controls.Inputs.ButtonGroupDisplayStyle),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.ButtonGroupDisplayStyle.Outlined,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Same push pattern as the other writable properties, with the name
							// DisplayType guarding against the echo.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								// Two enums are involved. The boxed value is unboxed as the public
								// ButtonGroupDisplayStyle it was stored as, then converted by
								// numeric value to the implementation's enum. The members
								// therefore correspond by underlying value, and reordering either
								// enum would silently change the mapping.
								c.Implementation.DisplayType = (Infragistics.Controls.Inputs.Implementation.ButtonGroupDisplayStyle)(Infragistics.Controls.Inputs.ButtonGroupDisplayStyle)v;
								}, "DisplayType");

						});

		/// <summary>
		/// Default Outlined. OnImplementation_PropertyChanged converts back with the opposite cast,
		/// so both directions rely on the same value correspondence.
		/// </summary>
		public Infragistics.Controls.Inputs.ButtonGroupDisplayStyle DisplayType
		{
			get { return (Infragistics.Controls.Inputs.ButtonGroupDisplayStyle)this.GetValue(DisplayTypeProperty); }
			set { this.SetValue(DisplayTypeProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemBackgroundColorProperty =
			DependencyPropertyUtilities.Register("FlatItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Pushes the flat-style background brush. Null is an accepted value
							// and is passed on unchanged, since the Brush cast of null yields
							// null.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemBackgroundColor = (System.Windows.Media.Brush)v;
								}, "FlatItemBackgroundColor");

						});

		/// <summary>
		/// Default null, like every writable brush in this class.
		/// </summary>
		public System.Windows.Media.Brush FlatItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemBackgroundColorProperty); }
			set { this.SetValue(FlatItemBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemBorderColorProperty =
			DependencyPropertyUtilities.Register("FlatItemBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// The string argument is the echo guard. It must equal this property's
							// registered name, which is also the name matched in both switches of
							// OnImplementation_PropertyChanged.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemBorderColor = (System.Windows.Media.Brush)v;
								}, "FlatItemBorderColor");

						});

		public System.Windows.Media.Brush FlatItemBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemBorderColorProperty); }
			set { this.SetValue(FlatItemBorderColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemBorderWidthProperty =
			DependencyPropertyUtilities.Register("FlatItemBorderWidth",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						double.NaN,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Double properties default to double.NaN, not zero. The value, NaN
							// included, is forwarded unchanged.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								// Unboxing cast: the stored object is a double because the
								// property is registered as double, and WPF rejects other numeric
								// types such as int on SetValue.
								c.Implementation.FlatItemBorderWidth = (double)v;
								}, "FlatItemBorderWidth");

						});

		public double FlatItemBorderWidth
		{
			get { return (double)this.GetValue(FlatItemBorderWidthProperty); }
			// Assigning an int through this CLR setter works because C# converts it to double
			// before boxing. Calling SetValue on the identifier with a boxed int would be
			// rejected.
			set { this.SetValue(FlatItemBorderWidthProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemCornerRadiusProperty =
			DependencyPropertyUtilities.Register("FlatItemCornerRadius",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						double.NaN,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemCornerRadius = (double)v;
								}, "FlatItemCornerRadius");

						});

		/// <summary>
		/// Flat-style corner radius as a double, default NaN like the other widths and radii.
		/// </summary>
		public double FlatItemCornerRadius
		{
			get { return (double)this.GetValue(FlatItemCornerRadiusProperty); }
			set { this.SetValue(FlatItemCornerRadiusProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemDisabledBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemDisabledBackgroundColorProperty =
			DependencyPropertyUtilities.Register("FlatItemDisabledBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// The callback runs only when the effective value changes, so
							// assigning the same Brush instance again pushes nothing to the
							// implementation.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemDisabledBackgroundColor = (System.Windows.Media.Brush)v;
								}, "FlatItemDisabledBackgroundColor");

						});

		public System.Windows.Media.Brush FlatItemDisabledBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemDisabledBackgroundColorProperty); }
			set { this.SetValue(FlatItemDisabledBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemDisabledBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemDisabledBorderColorProperty =
			DependencyPropertyUtilities.Register("FlatItemDisabledBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemDisabledBorderColor = (System.Windows.Media.Brush)v;
								}, "FlatItemDisabledBorderColor");

						});

		public System.Windows.Media.Brush FlatItemDisabledBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemDisabledBorderColorProperty); }
			set { this.SetValue(FlatItemDisabledBorderColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemDisabledTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemDisabledTextColorProperty =
			DependencyPropertyUtilities.Register("FlatItemDisabledTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemDisabledTextColor = (System.Windows.Media.Brush)v;
								}, "FlatItemDisabledTextColor");

						});

		public System.Windows.Media.Brush FlatItemDisabledTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemDisabledTextColorProperty); }
			set { this.SetValue(FlatItemDisabledTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemHoverBackgroundColorProperty =
			DependencyPropertyUtilities.Register("FlatItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Hover brushes go through the same push. This class does not track
							// hover state itself; it only stores and forwards the brushes.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemHoverBackgroundColor = (System.Windows.Media.Brush)v;
								}, "FlatItemHoverBackgroundColor");

						});

		public System.Windows.Media.Brush FlatItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemHoverBackgroundColorProperty); }
			set { this.SetValue(FlatItemHoverBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemHoverTextColorProperty =
			DependencyPropertyUtilities.Register("FlatItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemHoverTextColor = (System.Windows.Media.Brush)v;
								}, "FlatItemHoverTextColor");

						});

		public System.Windows.Media.Brush FlatItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemHoverTextColorProperty); }
			set { this.SetValue(FlatItemHoverTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatItemTextColorProperty =
			DependencyPropertyUtilities.Register("FlatItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Flat text brush, pushed by this callback and pulled back by the
							// FlatItemTextColor case.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatItemTextColor = (System.Windows.Media.Brush)v;
								}, "FlatItemTextColor");

						});

		public System.Windows.Media.Brush FlatItemTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatItemTextColorProperty); }
			set { this.SetValue(FlatItemTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatSelectedItemBackgroundColorProperty =
			DependencyPropertyUtilities.Register("FlatSelectedItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Selected-state brush for the flat style. A
							// FlatSelectedItemBackgroundColor notification that arrives outside a
							// push is copied here with SetCurrentValue, which again runs this
							// callback when the value differs.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatSelectedItemBackgroundColor = (System.Windows.Media.Brush)v;
								}, "FlatSelectedItemBackgroundColor");

						});

		public System.Windows.Media.Brush FlatSelectedItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatSelectedItemBackgroundColorProperty); }
			set { this.SetValue(FlatSelectedItemBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatSelectedItemHoverBackgroundColorProperty =
			DependencyPropertyUtilities.Register("FlatSelectedItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatSelectedItemHoverBackgroundColor = (System.Windows.Media.Brush)v;
								}, "FlatSelectedItemHoverBackgroundColor");

						});

		public System.Windows.Media.Brush FlatSelectedItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatSelectedItemHoverBackgroundColorProperty); }
			set { this.SetValue(FlatSelectedItemHoverBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatSelectedItemHoverTextColorProperty =
			DependencyPropertyUtilities.Register("FlatSelectedItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatSelectedItemHoverTextColor = (System.Windows.Media.Brush)v;
								}, "FlatSelectedItemHoverTextColor");

						});

		public System.Windows.Media.Brush FlatSelectedItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatSelectedItemHoverTextColorProperty); }
			set { this.SetValue(FlatSelectedItemHoverTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="FlatSelectedItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FlatSelectedItemTextColorProperty =
			DependencyPropertyUtilities.Register("FlatSelectedItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.FlatSelectedItemTextColor = (System.Windows.Media.Brush)v;
								}, "FlatSelectedItemTextColor");

						});

		public System.Windows.Media.Brush FlatSelectedItemTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FlatSelectedItemTextColorProperty); }
			set { this.SetValue(FlatSelectedItemTextColorProperty, value); }
		}

		/// <summary>
		/// Internal accessor for the implementation. Every forwarding member, including the lambdas
		/// in the property callbacks, reaches the implementation through it.
		/// </summary>
		internal Infragistics.Controls.Inputs.Implementation.ButtonGroup Implementation
		{
			get { return this._implementation; }
		}

		/// <summary>
		/// Identifies the <see cref="IsDisabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDisabledProperty =
			DependencyPropertyUtilities.Register("IsDisabled",
						typeof(bool),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						false,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Pushes IsDisabled. This property is separate from the inherited
							// IsEnabled: nothing in this class links the two, so setting one
							// leaves the other unchanged.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.IsDisabled = (bool)v;
								}, "IsDisabled");

						});

		public bool IsDisabled
		{
			get { return (bool)this.GetValue(IsDisabledProperty); }
			set { this.SetValue(IsDisabledProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="IsMultiSelect"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsMultiSelectProperty =
			DependencyPropertyUtilities.Register("IsMultiSelect",
						typeof(bool),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						false,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// If the implementation reacts to IsMultiSelect by changing its
							// selection and reports SelectedIndices, that name differs from the
							// one being pushed. The new selection is therefore copied back into
							// SelectedIndices even during this push.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.IsMultiSelect = (bool)v;
								}, "IsMultiSelect");

						});

		public bool IsMultiSelect
		{
			get { return (bool)this.GetValue(IsMultiSelectProperty); }
			set { this.SetValue(IsMultiSelectProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemBackgroundColorProperty =
			DependencyPropertyUtilities.Register("ItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// The Item properties sit beside Flat and Outlined variants with the
							// same suffixes. This class forwards each one separately and leaves
							// any precedence among them to the implementation.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemBackgroundColor = (System.Windows.Media.Brush)v;
								}, "ItemBackgroundColor");

						});

		public System.Windows.Media.Brush ItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemBackgroundColorProperty); }
			set { this.SetValue(ItemBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemBorderColorProperty =
			DependencyPropertyUtilities.Register("ItemBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// A writable property is named in several places: its registration,
							// its callback's guard string, the refresh block, and both switches of
							// OnImplementation_PropertyChanged. Renaming one means changing all of
							// them consistently.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemBorderColor = (System.Windows.Media.Brush)v;
								}, "ItemBorderColor");

						});

		public System.Windows.Media.Brush ItemBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemBorderColorProperty); }
			set { this.SetValue(ItemBorderColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemBorderWidthProperty =
			DependencyPropertyUtilities.Register("ItemBorderWidth",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						double.NaN,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Width values pass through as doubles, NaN included, with no range
							// check here, so any value reaches the implementation unchanged.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemBorderWidth = (double)v;
								}, "ItemBorderWidth");

						});

		public double ItemBorderWidth
		{
			get { return (double)this.GetValue(ItemBorderWidthProperty); }
			set { this.SetValue(ItemBorderWidthProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemCornerRadiusProperty =
			DependencyPropertyUtilities.Register("ItemCornerRadius",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						double.NaN,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Corner radius for the generic item style, default NaN, forwarded
							// without checks.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemCornerRadius = (double)v;
								}, "ItemCornerRadius");

						});

		public double ItemCornerRadius
		{
			get { return (double)this.GetValue(ItemCornerRadiusProperty); }
			set { this.SetValue(ItemCornerRadiusProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemDisabledBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemDisabledBackgroundColorProperty =
			DependencyPropertyUtilities.Register("ItemDisabledBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Disabled-state brushes are forwarded regardless of IsDisabled's
							// current value; this class does not choose which brush applies.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemDisabledBackgroundColor = (System.Windows.Media.Brush)v;
								}, "ItemDisabledBackgroundColor");

						});

		public System.Windows.Media.Brush ItemDisabledBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemDisabledBackgroundColorProperty); }
			set { this.SetValue(ItemDisabledBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemDisabledBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemDisabledBorderColorProperty =
			DependencyPropertyUtilities.Register("ItemDisabledBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemDisabledBorderColor = (System.Windows.Media.Brush)v;
								}, "ItemDisabledBorderColor");

						});

		public System.Windows.Media.Brush ItemDisabledBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemDisabledBorderColorProperty); }
			set { this.SetValue(ItemDisabledBorderColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemDisabledTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemDisabledTextColorProperty =
			DependencyPropertyUtilities.Register("ItemDisabledTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemDisabledTextColor = (System.Windows.Media.Brush)v;
								}, "ItemDisabledTextColor");

						});

		public System.Windows.Media.Brush ItemDisabledTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemDisabledTextColorProperty); }
			set { this.SetValue(ItemDisabledTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemHoverBackgroundColorProperty =
			DependencyPropertyUtilities.Register("ItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemHoverBackgroundColor = (System.Windows.Media.Brush)v;
								}, "ItemHoverBackgroundColor");

						});

		public System.Windows.Media.Brush ItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemHoverBackgroundColorProperty); }
			set { this.SetValue(ItemHoverBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemHoverTextColorProperty =
			DependencyPropertyUtilities.Register("ItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemHoverTextColor = (System.Windows.Media.Brush)v;
								}, "ItemHoverTextColor");

						});

		public System.Windows.Media.Brush ItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemHoverTextColorProperty); }
			set { this.SetValue(ItemHoverTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="ItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemTextColorProperty =
			DependencyPropertyUtilities.Register("ItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Same round trip as the other brushes: this callback pushes and the
							// ItemTextColor case pulls.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.ItemTextColor = (System.Windows.Media.Brush)v;
								}, "ItemTextColor");

						});

		public System.Windows.Media.Brush ItemTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(ItemTextColorProperty); }
			set { this.SetValue(ItemTextColorProperty, value); }
		}

		/// <summary>
		/// Explicit interface member that returns the implementation, so code that holds this
		/// control only as an IWidgetExternalObject can reach the implementation.
		/// </summary>
		object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
		{ 
			get { return this.Implementation; }
		}

		/// <summary>
		/// Identifies the <see cref="Orientation"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OrientationProperty =
			DependencyPropertyUtilities.Register("Orientation",
						typeof(Infragistics.Controls.Inputs.ButtonGroupOrientation),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						Infragistics.Controls.Inputs.ButtonGroupOrientation.Horizontal,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								// Converted like DisplayType: unboxed as the public
								// ButtonGroupOrientation, then cast by numeric value to the
								// implementation's enum.
								c.Implementation.Orientation = (Infragistics.Controls.Inputs.Implementation.ButtonGroupOrientation)(Infragistics.Controls.Inputs.ButtonGroupOrientation)v;
								}, "Orientation");

						});

		/// <summary>
		/// Default Horizontal; the Orientation case converts the implementation's enum back with
		/// the opposite cast.
		/// </summary>
		public Infragistics.Controls.Inputs.ButtonGroupOrientation Orientation
		{
			get { return (Infragistics.Controls.Inputs.ButtonGroupOrientation)this.GetValue(OrientationProperty); }
			set { this.SetValue(OrientationProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemBackgroundColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Outlined brushes are forwarded whatever DisplayType currently is;
							// the choice between variants is not made here.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemBackgroundColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemBackgroundColor");

						});

		public System.Windows.Media.Brush OutlinedItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemBackgroundColorProperty); }
			set { this.SetValue(OutlinedItemBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemBorderColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemBorderColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemBorderColor");

						});

		public System.Windows.Media.Brush OutlinedItemBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemBorderColorProperty); }
			set { this.SetValue(OutlinedItemBorderColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemBorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemBorderWidthProperty =
			DependencyPropertyUtilities.Register("OutlinedItemBorderWidth",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						double.NaN,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Double-valued like ItemBorderWidth, default NaN, forwarded as is.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemBorderWidth = (double)v;
								}, "OutlinedItemBorderWidth");

						});

		public double OutlinedItemBorderWidth
		{
			get { return (double)this.GetValue(OutlinedItemBorderWidthProperty); }
			set { this.SetValue(OutlinedItemBorderWidthProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemCornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemCornerRadiusProperty =
			DependencyPropertyUtilities.Register("OutlinedItemCornerRadius",
						typeof(double),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						double.NaN,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemCornerRadius = (double)v;
								}, "OutlinedItemCornerRadius");

						});

		public double OutlinedItemCornerRadius
		{
			get { return (double)this.GetValue(OutlinedItemCornerRadiusProperty); }
			set { this.SetValue(OutlinedItemCornerRadiusProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemDisabledBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemDisabledBackgroundColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemDisabledBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemDisabledBackgroundColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemDisabledBackgroundColor");

						});

		public System.Windows.Media.Brush OutlinedItemDisabledBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemDisabledBackgroundColorProperty); }
			set { this.SetValue(OutlinedItemDisabledBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemDisabledBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemDisabledBorderColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemDisabledBorderColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemDisabledBorderColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemDisabledBorderColor");

						});

		public System.Windows.Media.Brush OutlinedItemDisabledBorderColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemDisabledBorderColorProperty); }
			set { this.SetValue(OutlinedItemDisabledBorderColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemDisabledTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemDisabledTextColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemDisabledTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemDisabledTextColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemDisabledTextColor");

						});

		public System.Windows.Media.Brush OutlinedItemDisabledTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemDisabledTextColorProperty); }
			set { this.SetValue(OutlinedItemDisabledTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemHoverBackgroundColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemHoverBackgroundColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemHoverBackgroundColor");

						});

		public System.Windows.Media.Brush OutlinedItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemHoverBackgroundColorProperty); }
			set { this.SetValue(OutlinedItemHoverBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemHoverTextColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemHoverTextColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemHoverTextColor");

						});

		public System.Windows.Media.Brush OutlinedItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemHoverTextColorProperty); }
			set { this.SetValue(OutlinedItemHoverTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedItemTextColorProperty =
			DependencyPropertyUtilities.Register("OutlinedItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedItemTextColor = (System.Windows.Media.Brush)v;
								}, "OutlinedItemTextColor");

						});

		public System.Windows.Media.Brush OutlinedItemTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedItemTextColorProperty); }
			set { this.SetValue(OutlinedItemTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedSelectedItemBackgroundColorProperty =
			DependencyPropertyUtilities.Register("OutlinedSelectedItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Outlined selected background, forwarded under its own name as the
							// echo guard.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedSelectedItemBackgroundColor = (System.Windows.Media.Brush)v;
								}, "OutlinedSelectedItemBackgroundColor");

						});

		public System.Windows.Media.Brush OutlinedSelectedItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedSelectedItemBackgroundColorProperty); }
			set { this.SetValue(OutlinedSelectedItemBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedSelectedItemHoverBackgroundColorProperty =
			DependencyPropertyUtilities.Register("OutlinedSelectedItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedSelectedItemHoverBackgroundColor = (System.Windows.Media.Brush)v;
								}, "OutlinedSelectedItemHoverBackgroundColor");

						});

		public System.Windows.Media.Brush OutlinedSelectedItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedSelectedItemHoverBackgroundColorProperty); }
			set { this.SetValue(OutlinedSelectedItemHoverBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedSelectedItemHoverTextColorProperty =
			DependencyPropertyUtilities.Register("OutlinedSelectedItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedSelectedItemHoverTextColor = (System.Windows.Media.Brush)v;
								}, "OutlinedSelectedItemHoverTextColor");

						});

		public System.Windows.Media.Brush OutlinedSelectedItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedSelectedItemHoverTextColorProperty); }
			set { this.SetValue(OutlinedSelectedItemHoverTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="OutlinedSelectedItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlinedSelectedItemTextColorProperty =
			DependencyPropertyUtilities.Register("OutlinedSelectedItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.OutlinedSelectedItemTextColor = (System.Windows.Media.Brush)v;
								}, "OutlinedSelectedItemTextColor");

						});

		public System.Windows.Media.Brush OutlinedSelectedItemTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlinedSelectedItemTextColorProperty); }
			set { this.SetValue(OutlinedSelectedItemTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="SelectedIndices"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedIndicesProperty =
			DependencyPropertyUtilities.Register("SelectedIndices",
						typeof(System.Int32[]),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						new System.Int32[0],
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// SelectedIndices is compared by array reference. Assigning a new
							// array, even one with equal contents, counts as a change and is
							// pushed. Changing elements of the current array in place is not seen,
							// and nothing is pushed.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.SelectedIndices = (System.Int32[])v;
								}, "SelectedIndices");

						});

		/// <summary>
		/// The default is one empty Int32 array created at registration. A dependency property
		/// default is a single object shared by every instance that has not been given its own
		/// value.
		/// </summary>
		public System.Int32[] SelectedIndices
		{
			// Returns the stored array itself. Changing its elements notifies nothing, so assign a
			// whole new array to change the selection.
			get { return (System.Int32[])this.GetValue(SelectedIndicesProperty); }
			set { this.SetValue(SelectedIndicesProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="SelectedItemBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedItemBackgroundColorProperty =
			DependencyPropertyUtilities.Register("SelectedItemBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							// Generic selected-item brushes; like the other writable brushes they
							// default to null.
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.SelectedItemBackgroundColor = (System.Windows.Media.Brush)v;
								}, "SelectedItemBackgroundColor");

						});

		public System.Windows.Media.Brush SelectedItemBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SelectedItemBackgroundColorProperty); }
			set { this.SetValue(SelectedItemBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="SelectedItemHoverBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedItemHoverBackgroundColorProperty =
			DependencyPropertyUtilities.Register("SelectedItemHoverBackgroundColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.SelectedItemHoverBackgroundColor = (System.Windows.Media.Brush)v;
								}, "SelectedItemHoverBackgroundColor");

						});

		public System.Windows.Media.Brush SelectedItemHoverBackgroundColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SelectedItemHoverBackgroundColorProperty); }
			set { this.SetValue(SelectedItemHoverBackgroundColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="SelectedItemHoverTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedItemHoverTextColorProperty =
			DependencyPropertyUtilities.Register("SelectedItemHoverTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.SelectedItemHoverTextColor = (System.Windows.Media.Brush)v;
								}, "SelectedItemHoverTextColor");

						});

		public System.Windows.Media.Brush SelectedItemHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SelectedItemHoverTextColorProperty); }
			set { this.SetValue(SelectedItemHoverTextColorProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="SelectedItemTextColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedItemTextColorProperty =
			DependencyPropertyUtilities.Register("SelectedItemTextColor",
						typeof(System.Windows.Media.Brush),
						typeof(Infragistics.Controls.Inputs.XamButtonGroup),
						null,
						(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
						{
							XamButtonGroup.SetInnerProperty<XamButtonGroup>((Infragistics.Controls.Inputs.XamButtonGroup)d, e.NewValue,
								(Infragistics.Controls.Inputs.XamButtonGroup c, object v) =>
								{
								c.Implementation.SelectedItemTextColor = (System.Windows.Media.Brush)v;
								}, "SelectedItemTextColor");

						});

		public System.Windows.Media.Brush SelectedItemTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(SelectedItemTextColorProperty); }
			set { this.SetValue(SelectedItemTextColorProperty, value); }
		}

		/// <summary>
		/// Forwards to the implementation and returns its string unchanged; the serialized form is
		/// produced entirely there.
		/// </summary>
		public string ExportSerializedVisualModel() 
		{
			return this.Implementation.ExportSerializedVisualModel();
		}

		/// <summary>
		/// Typed counterpart of ExportSerializedVisualModel, also produced by the implementation.
		/// </summary>
		public Infragistics.Controls.Inputs.ExportData.ButtonGroupVisualModelExport ExportVisualModel() 
		{
			return this.Implementation.ExportVisualModel();
		}

		/// <summary>
		/// Public hook forwarded as is. This class calls neither this method nor OnDetachedFromUI
		/// itself, so the host decides when they run.
		/// </summary>
		public void OnAttachedToUI()
		{
			this.Implementation.OnAttachedToUI();
		}

		/// <summary>
		/// Finishes construction: sets the default style key, subscribes to SizeChanged, and
		/// creates the grid that the implementation receives as its container. The grid is provided
		/// here, before any template exists; OnApplyTemplate only moves it into the visual tree
		/// later.
		/// </summary>
		private void OnCreateImplementation()
		{
			// WPF looks up the default style under this key. A subclass that wants its own default
			// style must set DefaultStyleKey again after this constructor has run.
			this.DefaultStyleKey = typeof(XamButtonGroup);
			this.SizeChanged += new SizeChangedEventHandler(XamButtonGroup_SizeChanged);
			this._contentGrid = new Grid();
			// This is the same implementation call that the public ProvideContainer method
			// exposes.
			this.Implementation.ProvideContainer(this._contentGrid);
		}

		/// <summary>
		/// Counterpart of OnAttachedToUI, forwarded unchanged.
		/// </summary>
		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}

		/// <summary>
		/// Echo filter for implementation notifications. A notification whose name equals
		/// _innerPropertyBeingSet is the implementation reporting back a value that this control is
		/// pushing into it, and it is dropped. Everything else, including a null or empty name,
		/// goes on to OnImplementation_PropertyChanged.
		/// </summary>
		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// The null test comes first for a reason. Without it, a null-named notification
			// outside a push would equal the null field and be dropped, losing a full refresh.
			if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
				return;
			OnImplementation_PropertyChanged(e.PropertyName);
		}

		/// <summary>
		/// Copies implementation state into this control, then raises PropertyChanged. A null or
		/// empty name means anything may have changed, so every Actual property is rewritten
		/// through its key and every writable property through SetCurrentValue. A specific name
		/// updates just that property, and an unknown name updates none. Dependency properties are
		/// updated before PropertyChanged is raised, so handlers see new values. Being internal
		/// virtual, derived classes in this assembly can override it.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			if (string.IsNullOrEmpty(propertyName))
			{
				// Read-only properties can only be written through their keys, hence SetValue with
				// the key rather than SetCurrentValue.
				this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
				this.SetValue(ActualItemBackgroundColorPropertyKey, this.Implementation.ActualItemBackgroundColor);
				this.SetValue(ActualItemBorderColorPropertyKey, this.Implementation.ActualItemBorderColor);
				this.SetValue(ActualItemBorderWidthPropertyKey, this.Implementation.ActualItemBorderWidth);
				this.SetValue(ActualItemCornerRadiusPropertyKey, this.Implementation.ActualItemCornerRadius);
				this.SetValue(ActualItemDisabledBackgroundColorPropertyKey, this.Implementation.ActualItemDisabledBackgroundColor);
				this.SetValue(ActualItemDisabledBorderColorPropertyKey, this.Implementation.ActualItemDisabledBorderColor);
				this.SetValue(ActualItemDisabledTextColorPropertyKey, this.Implementation.ActualItemDisabledTextColor);
				this.SetValue(ActualItemHoverBackgroundColorPropertyKey, this.Implementation.ActualItemHoverBackgroundColor);
				this.SetValue(ActualItemHoverTextColorPropertyKey, this.Implementation.ActualItemHoverTextColor);
				this.SetValue(ActualItemTextColorPropertyKey, this.Implementation.ActualItemTextColor);
				this.SetValue(ActualSelectedItemBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemBackgroundColor);
				this.SetValue(ActualSelectedItemHoverBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemHoverBackgroundColor);
				this.SetValue(ActualSelectedItemHoverTextColorPropertyKey, this.Implementation.ActualSelectedItemHoverTextColor);
				this.SetValue(ActualSelectedItemTextColorPropertyKey, this.Implementation.ActualSelectedItemTextColor);
				// Writable properties use SetCurrentValue, which keeps bindings and the value
				// source. Each value that actually changes runs that property's callback, which
				// pushes it back into the implementation under the echo guard for its own name.
				// That push therefore does not loop back here for the same name.
				this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(DensityProperty, this.Implementation.Density);
				// Cast from the implementation's enum back to the public one, the reverse of the
				// conversion in the DisplayType callback.
				this.SetCurrentValue(DisplayTypeProperty, (Infragistics.Controls.Inputs.ButtonGroupDisplayStyle)this.Implementation.DisplayType);
				this.SetCurrentValue(FlatItemBackgroundColorProperty, this.Implementation.FlatItemBackgroundColor);
				this.SetCurrentValue(FlatItemBorderColorProperty, this.Implementation.FlatItemBorderColor);
				this.SetCurrentValue(FlatItemBorderWidthProperty, this.Implementation.FlatItemBorderWidth);
				this.SetCurrentValue(FlatItemCornerRadiusProperty, this.Implementation.FlatItemCornerRadius);
				this.SetCurrentValue(FlatItemDisabledBackgroundColorProperty, this.Implementation.FlatItemDisabledBackgroundColor);
				this.SetCurrentValue(FlatItemDisabledBorderColorProperty, this.Implementation.FlatItemDisabledBorderColor);
				this.SetCurrentValue(FlatItemDisabledTextColorProperty, this.Implementation.FlatItemDisabledTextColor);
				this.SetCurrentValue(FlatItemHoverBackgroundColorProperty, this.Implementation.FlatItemHoverBackgroundColor);
				this.SetCurrentValue(FlatItemHoverTextColorProperty, this.Implementation.FlatItemHoverTextColor);
				this.SetCurrentValue(FlatItemTextColorProperty, this.Implementation.FlatItemTextColor);
				this.SetCurrentValue(FlatSelectedItemBackgroundColorProperty, this.Implementation.FlatSelectedItemBackgroundColor);
				this.SetCurrentValue(FlatSelectedItemHoverBackgroundColorProperty, this.Implementation.FlatSelectedItemHoverBackgroundColor);
				this.SetCurrentValue(FlatSelectedItemHoverTextColorProperty, this.Implementation.FlatSelectedItemHoverTextColor);
				this.SetCurrentValue(FlatSelectedItemTextColorProperty, this.Implementation.FlatSelectedItemTextColor);
				this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
				this.SetCurrentValue(IsMultiSelectProperty, this.Implementation.IsMultiSelect);
				this.SetCurrentValue(ItemBackgroundColorProperty, this.Implementation.ItemBackgroundColor);
				this.SetCurrentValue(ItemBorderColorProperty, this.Implementation.ItemBorderColor);
				this.SetCurrentValue(ItemBorderWidthProperty, this.Implementation.ItemBorderWidth);
				this.SetCurrentValue(ItemCornerRadiusProperty, this.Implementation.ItemCornerRadius);
				this.SetCurrentValue(ItemDisabledBackgroundColorProperty, this.Implementation.ItemDisabledBackgroundColor);
				this.SetCurrentValue(ItemDisabledBorderColorProperty, this.Implementation.ItemDisabledBorderColor);
				this.SetCurrentValue(ItemDisabledTextColorProperty, this.Implementation.ItemDisabledTextColor);
				this.SetCurrentValue(ItemHoverBackgroundColorProperty, this.Implementation.ItemHoverBackgroundColor);
				this.SetCurrentValue(ItemHoverTextColorProperty, this.Implementation.ItemHoverTextColor);
				this.SetCurrentValue(ItemTextColorProperty, this.Implementation.ItemTextColor);
				this.SetCurrentValue(OrientationProperty, (Infragistics.Controls.Inputs.ButtonGroupOrientation)this.Implementation.Orientation);
				this.SetCurrentValue(OutlinedItemBackgroundColorProperty, this.Implementation.OutlinedItemBackgroundColor);
				this.SetCurrentValue(OutlinedItemBorderColorProperty, this.Implementation.OutlinedItemBorderColor);
				this.SetCurrentValue(OutlinedItemBorderWidthProperty, this.Implementation.OutlinedItemBorderWidth);
				this.SetCurrentValue(OutlinedItemCornerRadiusProperty, this.Implementation.OutlinedItemCornerRadius);
				this.SetCurrentValue(OutlinedItemDisabledBackgroundColorProperty, this.Implementation.OutlinedItemDisabledBackgroundColor);
				this.SetCurrentValue(OutlinedItemDisabledBorderColorProperty, this.Implementation.OutlinedItemDisabledBorderColor);
				this.SetCurrentValue(OutlinedItemDisabledTextColorProperty, this.Implementation.OutlinedItemDisabledTextColor);
				this.SetCurrentValue(OutlinedItemHoverBackgroundColorProperty, this.Implementation.OutlinedItemHoverBackgroundColor);
				this.SetCurrentValue(OutlinedItemHoverTextColorProperty, this.Implementation.OutlinedItemHoverTextColor);
				this.SetCurrentValue(OutlinedItemTextColorProperty, this.Implementation.OutlinedItemTextColor);
				this.SetCurrentValue(OutlinedSelectedItemBackgroundColorProperty, this.Implementation.OutlinedSelectedItemBackgroundColor);
				this.SetCurrentValue(OutlinedSelectedItemHoverBackgroundColorProperty, this.Implementation.OutlinedSelectedItemHoverBackgroundColor);
				this.SetCurrentValue(OutlinedSelectedItemHoverTextColorProperty, this.Implementation.OutlinedSelectedItemHoverTextColor);
				this.SetCurrentValue(OutlinedSelectedItemTextColorProperty, this.Implementation.OutlinedSelectedItemTextColor);
				// Copies the implementation's SelectedIndices reference. If it is the array
				// already stored, WPF sees no change and no callback runs.
				this.SetCurrentValue(SelectedIndicesProperty, this.Implementation.SelectedIndices);
				this.SetCurrentValue(SelectedItemBackgroundColorProperty, this.Implementation.SelectedItemBackgroundColor);
				this.SetCurrentValue(SelectedItemHoverBackgroundColorProperty, this.Implementation.SelectedItemHoverBackgroundColor);
				this.SetCurrentValue(SelectedItemHoverTextColorProperty, this.Implementation.SelectedItemHoverTextColor);
				this.SetCurrentValue(SelectedItemTextColorProperty, this.Implementation.SelectedItemTextColor);
			}
			else
			{
				// A single named change updates only the matching property. These cases mirror the
				// refresh list above, so a property added to one list also needs an entry in the
				// other and in the second switch below.
				switch (propertyName)
				{
					// The Actual cases write through their keys. From BaseTheme onward the cases
					// use SetCurrentValue, matching the split between read-only and writable
					// properties.
					case "ActualDensity":
					{
					this.SetValue(XamButtonGroup.ActualDensityPropertyKey, this.Implementation.ActualDensity);
					}
					break;
					case "ActualItemBackgroundColor":
					{
					this.SetValue(XamButtonGroup.ActualItemBackgroundColorPropertyKey, this.Implementation.ActualItemBackgroundColor);
					}
					break;
					case "ActualItemBorderColor":
					{
					this.SetValue(XamButtonGroup.ActualItemBorderColorPropertyKey, this.Implementation.ActualItemBorderColor);
					}
					break;
					case "ActualItemBorderWidth":
					{
					this.SetValue(XamButtonGroup.ActualItemBorderWidthPropertyKey, this.Implementation.ActualItemBorderWidth);
					}
					break;
					case "ActualItemCornerRadius":
					{
					this.SetValue(XamButtonGroup.ActualItemCornerRadiusPropertyKey, this.Implementation.ActualItemCornerRadius);
					}
					break;
					case "ActualItemDisabledBackgroundColor":
					{
					this.SetValue(XamButtonGroup.ActualItemDisabledBackgroundColorPropertyKey, this.Implementation.ActualItemDisabledBackgroundColor);
					}
					break;
					case "ActualItemDisabledBorderColor":
					{
					this.SetValue(XamButtonGroup.ActualItemDisabledBorderColorPropertyKey, this.Implementation.ActualItemDisabledBorderColor);
					}
					break;
					case "ActualItemDisabledTextColor":
					{
					this.SetValue(XamButtonGroup.ActualItemDisabledTextColorPropertyKey, this.Implementation.ActualItemDisabledTextColor);
					}
					break;
					case "ActualItemHoverBackgroundColor":
					{
					this.SetValue(XamButtonGroup.ActualItemHoverBackgroundColorPropertyKey, this.Implementation.ActualItemHoverBackgroundColor);
					}
					break;
					case "ActualItemHoverTextColor":
					{
					this.SetValue(XamButtonGroup.ActualItemHoverTextColorPropertyKey, this.Implementation.ActualItemHoverTextColor);
					}
					break;
					case "ActualItemTextColor":
					{
					this.SetValue(XamButtonGroup.ActualItemTextColorPropertyKey, this.Implementation.ActualItemTextColor);
					}
					break;
					case "ActualSelectedItemBackgroundColor":
					{
					this.SetValue(XamButtonGroup.ActualSelectedItemBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemBackgroundColor);
					}
					break;
					case "ActualSelectedItemHoverBackgroundColor":
					{
					this.SetValue(XamButtonGroup.ActualSelectedItemHoverBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemHoverBackgroundColor);
					}
					break;
					case "ActualSelectedItemHoverTextColor":
					{
					this.SetValue(XamButtonGroup.ActualSelectedItemHoverTextColorPropertyKey, this.Implementation.ActualSelectedItemHoverTextColor);
					}
					break;
					case "ActualSelectedItemTextColor":
					{
					this.SetValue(XamButtonGroup.ActualSelectedItemTextColorPropertyKey, this.Implementation.ActualSelectedItemTextColor);
					}
					break;
					// First writable case. SetCurrentValue fires BaseTheme's callback only when
					// the value differs, and that callback's echo guard stops the resulting write
					// from returning as another BaseTheme notification.
					case "BaseTheme":
					{
					this.SetCurrentValue(XamButtonGroup.BaseThemeProperty, this.Implementation.BaseTheme);
					}
					break;
					case "Density":
					{
					this.SetCurrentValue(XamButtonGroup.DensityProperty, this.Implementation.Density);
					}
					break;
					// Same enum conversion as the refresh path.
					case "DisplayType":
					{
					this.SetCurrentValue(XamButtonGroup.DisplayTypeProperty, (Infragistics.Controls.Inputs.ButtonGroupDisplayStyle)this.Implementation.DisplayType);
					}
					break;
					case "FlatItemBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemBackgroundColorProperty, this.Implementation.FlatItemBackgroundColor);
					}
					break;
					case "FlatItemBorderColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemBorderColorProperty, this.Implementation.FlatItemBorderColor);
					}
					break;
					case "FlatItemBorderWidth":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemBorderWidthProperty, this.Implementation.FlatItemBorderWidth);
					}
					break;
					case "FlatItemCornerRadius":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemCornerRadiusProperty, this.Implementation.FlatItemCornerRadius);
					}
					break;
					case "FlatItemDisabledBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemDisabledBackgroundColorProperty, this.Implementation.FlatItemDisabledBackgroundColor);
					}
					break;
					case "FlatItemDisabledBorderColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemDisabledBorderColorProperty, this.Implementation.FlatItemDisabledBorderColor);
					}
					break;
					case "FlatItemDisabledTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemDisabledTextColorProperty, this.Implementation.FlatItemDisabledTextColor);
					}
					break;
					case "FlatItemHoverBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemHoverBackgroundColorProperty, this.Implementation.FlatItemHoverBackgroundColor);
					}
					break;
					case "FlatItemHoverTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemHoverTextColorProperty, this.Implementation.FlatItemHoverTextColor);
					}
					break;
					case "FlatItemTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatItemTextColorProperty, this.Implementation.FlatItemTextColor);
					}
					break;
					case "FlatSelectedItemBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatSelectedItemBackgroundColorProperty, this.Implementation.FlatSelectedItemBackgroundColor);
					}
					break;
					case "FlatSelectedItemHoverBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatSelectedItemHoverBackgroundColorProperty, this.Implementation.FlatSelectedItemHoverBackgroundColor);
					}
					break;
					case "FlatSelectedItemHoverTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatSelectedItemHoverTextColorProperty, this.Implementation.FlatSelectedItemHoverTextColor);
					}
					break;
					case "FlatSelectedItemTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.FlatSelectedItemTextColorProperty, this.Implementation.FlatSelectedItemTextColor);
					}
					break;
					case "IsDisabled":
					{
					this.SetCurrentValue(XamButtonGroup.IsDisabledProperty, this.Implementation.IsDisabled);
					}
					break;
					case "IsMultiSelect":
					{
					this.SetCurrentValue(XamButtonGroup.IsMultiSelectProperty, this.Implementation.IsMultiSelect);
					}
					break;
					case "ItemBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemBackgroundColorProperty, this.Implementation.ItemBackgroundColor);
					}
					break;
					case "ItemBorderColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemBorderColorProperty, this.Implementation.ItemBorderColor);
					}
					break;
					case "ItemBorderWidth":
					{
					this.SetCurrentValue(XamButtonGroup.ItemBorderWidthProperty, this.Implementation.ItemBorderWidth);
					}
					break;
					case "ItemCornerRadius":
					{
					this.SetCurrentValue(XamButtonGroup.ItemCornerRadiusProperty, this.Implementation.ItemCornerRadius);
					}
					break;
					case "ItemDisabledBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemDisabledBackgroundColorProperty, this.Implementation.ItemDisabledBackgroundColor);
					}
					break;
					case "ItemDisabledBorderColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemDisabledBorderColorProperty, this.Implementation.ItemDisabledBorderColor);
					}
					break;
					case "ItemDisabledTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemDisabledTextColorProperty, this.Implementation.ItemDisabledTextColor);
					}
					break;
					case "ItemHoverBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemHoverBackgroundColorProperty, this.Implementation.ItemHoverBackgroundColor);
					}
					break;
					case "ItemHoverTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemHoverTextColorProperty, this.Implementation.ItemHoverTextColor);
					}
					break;
					case "ItemTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.ItemTextColorProperty, this.Implementation.ItemTextColor);
					}
					break;
					case "Orientation":
					{
					this.SetCurrentValue(XamButtonGroup.OrientationProperty, (Infragistics.Controls.Inputs.ButtonGroupOrientation)this.Implementation.Orientation);
					}
					break;
					case "OutlinedItemBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemBackgroundColorProperty, this.Implementation.OutlinedItemBackgroundColor);
					}
					break;
					case "OutlinedItemBorderColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemBorderColorProperty, this.Implementation.OutlinedItemBorderColor);
					}
					break;
					case "OutlinedItemBorderWidth":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemBorderWidthProperty, this.Implementation.OutlinedItemBorderWidth);
					}
					break;
					case "OutlinedItemCornerRadius":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemCornerRadiusProperty, this.Implementation.OutlinedItemCornerRadius);
					}
					break;
					case "OutlinedItemDisabledBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemDisabledBackgroundColorProperty, this.Implementation.OutlinedItemDisabledBackgroundColor);
					}
					break;
					case "OutlinedItemDisabledBorderColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemDisabledBorderColorProperty, this.Implementation.OutlinedItemDisabledBorderColor);
					}
					break;
					case "OutlinedItemDisabledTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemDisabledTextColorProperty, this.Implementation.OutlinedItemDisabledTextColor);
					}
					break;
					case "OutlinedItemHoverBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemHoverBackgroundColorProperty, this.Implementation.OutlinedItemHoverBackgroundColor);
					}
					break;
					case "OutlinedItemHoverTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemHoverTextColorProperty, this.Implementation.OutlinedItemHoverTextColor);
					}
					break;
					case "OutlinedItemTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedItemTextColorProperty, this.Implementation.OutlinedItemTextColor);
					}
					break;
					case "OutlinedSelectedItemBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedSelectedItemBackgroundColorProperty, this.Implementation.OutlinedSelectedItemBackgroundColor);
					}
					break;
					case "OutlinedSelectedItemHoverBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedSelectedItemHoverBackgroundColorProperty, this.Implementation.OutlinedSelectedItemHoverBackgroundColor);
					}
					break;
					case "OutlinedSelectedItemHoverTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedSelectedItemHoverTextColorProperty, this.Implementation.OutlinedSelectedItemHoverTextColor);
					}
					break;
					case "OutlinedSelectedItemTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.OutlinedSelectedItemTextColorProperty, this.Implementation.OutlinedSelectedItemTextColor);
					}
					break;
					// Copies the implementation's current selection array. Because SetCurrentValue
					// keeps bindings, a two-way binding on SelectedIndices receives the new array.
					case "SelectedIndices":
					{
					this.SetCurrentValue(XamButtonGroup.SelectedIndicesProperty, this.Implementation.SelectedIndices);
					}
					break;
					case "SelectedItemBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.SelectedItemBackgroundColorProperty, this.Implementation.SelectedItemBackgroundColor);
					}
					break;
					case "SelectedItemHoverBackgroundColor":
					{
					this.SetCurrentValue(XamButtonGroup.SelectedItemHoverBackgroundColorProperty, this.Implementation.SelectedItemHoverBackgroundColor);
					}
					break;
					case "SelectedItemHoverTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.SelectedItemHoverTextColorProperty, this.Implementation.SelectedItemHoverTextColor);
					}
					break;
					case "SelectedItemTextColor":
					{
					this.SetCurrentValue(XamButtonGroup.SelectedItemTextColorProperty, this.Implementation.SelectedItemTextColor);
					}
					break;
					// Unknown names, and names such as Buttons that have no dependency property,
					// change nothing here but may still be raised by the switch below.
					default:
					break;
				}
			}

			// This second half turns the notification into this control's PropertyChanged event.
			if (string.IsNullOrEmpty(propertyName))
			{
				// An empty name is the INotifyPropertyChanged convention for all properties
				// changed. A null incoming name is therefore raised as an empty string.
				this.OnPropertyChanged("");
				return;
			}
			// Only names listed here are re-raised, and any other name from the implementation is
			// dropped. Buttons is listed here although the first switch has no case for it.
			switch (propertyName)
			{
				case "ActualDensity":
				case "IsMultiSelect":
				case "ItemTextColor":
				case "ActualItemBackgroundColor":
				case "FlatItemDisabledTextColor":
				case "FlatSelectedItemTextColor":
				case "ActualItemBorderColor":
				case "ActualItemBorderWidth":
				case "ItemDisabledTextColor":
				case "OutlinedItemTextColor":
				case "SelectedItemTextColor":
				case "ActualItemCornerRadius":
				case "FlatItemHoverTextColor":
				case "ActualItemDisabledBackgroundColor":
				case "ActualSelectedItemBackgroundColor":
				case "ActualItemDisabledBorderColor":
				case "OutlinedItemDisabledTextColor":
				case "OutlinedSelectedItemTextColor":
				case "ActualItemDisabledTextColor":
				case "ActualSelectedItemTextColor":
				case "FlatItemDisabledBorderColor":
				case "ItemDisabledBackgroundColor":
				case "OutlinedItemBackgroundColor":
				case "SelectedItemBackgroundColor":
				case "ActualItemHoverBackgroundColor":
				case "FlatSelectedItemHoverTextColor":
				case "ActualItemHoverTextColor":
				case "ItemHoverBackgroundColor":
				case "OutlinedItemCornerRadius":
				case "ActualItemTextColor":
				case "FlatItemBorderColor":
				case "FlatItemBorderWidth":
				case "ItemBackgroundColor":
				case "ActualSelectedItemHoverBackgroundColor":
				case "ActualSelectedItemHoverTextColor":
				case "OutlinedItemHoverBackgroundColor":
				case "SelectedItemHoverBackgroundColor":
				case "BaseTheme":
				case "Buttons":
				case "Density":
				case "DisplayType":
				case "Orientation":
				case "FlatItemBackgroundColor":
				case "ItemDisabledBorderColor":
				case "OutlinedItemBorderColor":
				case "OutlinedItemBorderWidth":
				case "FlatItemCornerRadius":
				case "FlatItemDisabledBackgroundColor":
				case "FlatSelectedItemBackgroundColor":
				case "OutlinedItemDisabledBorderColor":
				case "FlatItemHoverBackgroundColor":
				case "FlatItemTextColor":
				case "FlatSelectedItemHoverBackgroundColor":
				case "IsDisabled":
				case "ItemBorderColor":
				case "ItemBorderWidth":
				case "SelectedIndices":
				case "ItemCornerRadius":
				case "ItemHoverTextColor":
				case "OutlinedItemDisabledBackgroundColor":
				case "OutlinedSelectedItemBackgroundColor":
				case "OutlinedItemHoverTextColor":
				case "SelectedItemHoverTextColor":
				case "OutlinedSelectedItemHoverBackgroundColor":
				case "OutlinedSelectedItemHoverTextColor":
					// Raised after the dependency property was updated above, so a handler reading
					// the CLR property gets the new value.
					this.OnPropertyChanged(propertyName);
					break;
				default:
					break;
			}
		}

		/// <summary>
		/// Public entry to the same implementation call that OnCreateImplementation makes with the
		/// internal grid. The container passed here goes straight to the implementation; this class
		/// neither tracks it nor changes _contentGrid.
		/// </summary>
		public void ProvideContainer(object container)
		{
			this.Implementation.ProvideContainer(container);
		}

		/// <summary>
		/// Runs the setter with _innerPropertyBeingSet set to propertyName, then restores the
		/// previous value in a finally block. Restoring rather than resetting to null keeps nested
		/// pushes correct. If pushing Density lets a BaseTheme notification through and its
		/// callback pushes BaseTheme, the inner call saves Density, sets BaseTheme, then puts
		/// Density back. The finally block also means a setter that throws cannot leave that name
		/// suppressed.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
			where T : Infragistics.Controls.Inputs.XamButtonGroup
		{
			var old = ((Infragistics.Controls.Inputs.XamButtonGroup)(object)d)._innerPropertyBeingSet;
			((Infragistics.Controls.Inputs.XamButtonGroup)(object)d)._innerPropertyBeingSet = propertyName;
			try { setter(d, newValue); }
			finally { ((Infragistics.Controls.Inputs.XamButtonGroup)(object)d)._innerPropertyBeingSet = old; }
		}

		/// <summary>
		/// Raises PropertyChanged with this control as the sender; being protected virtual,
		/// subclasses can raise or intercept notifications.
		/// </summary>
		protected virtual void OnPropertyChanged(string propertyName)
		{
            // The delegate is copied to a local before the test, so a handler removed on another
            // thread between the test and the call cannot leave a null delegate to invoke.
            System.ComponentModel.PropertyChangedEventHandler handlers = _propertyChanged;
            if (handlers != null)
                handlers(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Event called when a <see cref="XamButtonGroup"/> control's PropertyChanged event state changes.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			// These accessors only store subscribers in _propertyChanged and never touch the
			// implementation. Implementation notifications reach this control through the handler
			// attached in the constructor.
			add { _propertyChanged += value; }
			remove { _propertyChanged -= value; }
		}

		/// <summary>
		/// Handler attached to the implementation's SelectionChanged while this control has
		/// subscribers. It converts the implementation's arguments to the public
		/// ButtonGroupSelectionChangedEventArgs with WidgetUtilities.ToExternalObject and passes
		/// them to the protected overload. The cast fails if the conversion returns another type.
		/// </summary>
		private void OnSelectionChanged(object sender, Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventArgs args)
		{
			OnSelectionChanged((Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}
		/// <summary>
		/// Raises SelectionChanged with this control as the sender, not the implementation.
		/// Overload resolution picks this method for the public argument type and the private one
		/// for the implementation's type.
		/// </summary>
		protected virtual void OnSelectionChanged(ButtonGroupSelectionChangedEventArgs e)
		{
            // Same local copy before invoking as in OnPropertyChanged.
            ButtonGroupSelectionChangedEventHandler handlers = _selectionChanged;
            if (handlers != null)
                handlers(this, e);
		}

		/// <summary>
		/// Event called when a <see cref="ButtonGroup"/> control's SelectionChanged event state changes.
		/// </summary>
		public event Infragistics.Controls.Inputs.ButtonGroupSelectionChangedEventHandler SelectionChanged
		{
			// Subscribes to the implementation only for the first handler. Example: adding handler
			// A when none exist leaves old null and _selectionChanged non-null, so the
			// subscription is made. Adding B, or adding A a second time, finds old non-null, and
			// no second subscription is made.
			add
			{
				var old = this._selectionChanged;
				_selectionChanged += value;
				if (this._selectionChanged != null && old == null)
				{
					// While subscribed, the implementation holds a delegate that targets this
					// control's private OnSelectionChanged.
					this.Implementation.SelectionChanged += new Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventHandler(OnSelectionChanged);
				}
			}

			// Unsubscribes from the implementation only when the last handler is removed. Removing
			// a handler that was never added leaves _selectionChanged unchanged, so the test is
			// false and nothing else happens.
			remove
			{
				var old = this._selectionChanged;
				_selectionChanged -= value;
				if (this._selectionChanged == null && old != null)
				{
					// A new delegate is built for the removal. Delegates compare equal by target
					// and method, so this removes the one added by the add accessor.
					this.Implementation.SelectionChanged -= new Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventHandler(OnSelectionChanged);
				}
			}
		}

		/// <summary>
		/// The ContentControl found as PART_CONTENT in the current template, or null before the
		/// first template is applied.
		/// </summary>
		internal System.Windows.Controls.ContentControl RootContent { get; set; }
		private void XamButtonGroup_SizeChanged(object sender, SizeChangedEventArgs e)
		{
		}
		/// <summary>
		/// Places the shared content grid into the template. The template must contain a
		/// ContentControl named PART_CONTENT. If no element has that name, GetTemplateChild returns
		/// null and the Content assignment throws; an element of another type fails the cast.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			// The grid is detached from the previous template's part first. A WPF element can have
			// only one logical parent, so assigning it to the new part while the old part still
			// holds it would fail.
			if (this.RootContent != null)
				this.RootContent.Content = null;
			this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
			// Moves the grid that has served as the implementation's container since construction
			// into the new visual tree.
			this.RootContent.Content = this._contentGrid;
		}
	}
}
