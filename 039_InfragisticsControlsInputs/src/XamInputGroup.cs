/*
 * Wraps a separate InputGroup implementation object as a WPF control and keeps the two in step in
 * both directions. Writable dependency properties push each new value into the implementation
 * through SetInnerProperty, which records the property name so that the implementation's echo for
 * that same name is ignored. The implementation's PropertyChanged notifications come back through
 * OnImplementation_PropertyChangedImpl into OnImplementation_PropertyChanged. That method copies
 * values into read-only properties through their private keys and into writable ones through
 * SetCurrentValue, then re-raises this object's own PropertyChanged. Construction wires the
 * subscription, the default style key, the load hooks and a content Grid, which OnApplyTemplate
 * later places into the template's PART_CONTENT.
 */
using System.Reflection;using System;
#pragma warning disable 108
namespace Infragistics.Controls.Inputs
{
	using System.ComponentModel;
    using System.Runtime.CompilerServices;
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Media;
	using System.Windows.Markup;
	using Infragistics.Controls.Theming.Implementation;
    using Infragistics.Controls.Inputs.ExportData;
    
	/// <summary>
	/// Makes Inputs the XAML content property, so child elements written directly inside the
	/// control's tag are added to the collection that Inputs returns. Inputs has no setter, so XAML
	/// adds the items to that existing collection rather than assigning a new one.
	/// </summary>
	[ContentProperty("Inputs")]
	
	public class XamInputGroup : Control, INotifyPropertyChanged, IWidgetExternalObject
	{
		#region Members

		/// <summary>
		/// The wrapped object that holds the real state. Every writable property here forwards into
		/// it, and every mirrored value is read back from it. It is readonly and assigned once in
		/// the constructor, so each wrapper stays tied to one implementation for its whole
		/// lifetime.
		/// </summary>
		internal readonly Infragistics.Controls.Inputs.Implementation.InputGroup _implementation;
		/// <summary>
		/// Handlers added to this control's GotFocus event. The implementation's GotFocus is
		/// subscribed only while this field is non-null; the event's add and remove accessors
		/// manage that.
		/// </summary>
		private System.EventHandler<System.EventArgs> _gotFocus;
		/// <summary>
		/// Plays the same role for LostFocus: while it is non-null, OnLostFocus is attached to the
		/// implementation's LostFocus event.
		/// </summary>
		private System.EventHandler<System.EventArgs> _lostFocus;
		/// <summary>
		/// Name of the property that SetInnerProperty is currently pushing into the implementation,
		/// or null when no push is in progress. OnImplementation_PropertyChangedImpl drops
		/// notifications whose name equals it, which stops a value set here from being copied
		/// straight back. It holds only one name; nested pushes save the outer name and restore it
		/// afterwards.
		/// </summary>
		protected string _innerPropertyBeingSet;

		#endregion
		#region Constructor

		/// <summary>
		/// Creates a fresh implementation and hands it to the internal constructor, so each control
		/// built from XAML or from code owns its own InputGroup.
		/// </summary>
		public XamInputGroup() : this(new Infragistics.Controls.Inputs.Implementation.InputGroup()) { }

		/// <summary>
		/// Binds this wrapper to the given implementation. The steps run in a fixed order: the
		/// back-reference, then the change subscription, then the control setup in
		/// OnCreateImplementation. So by the time ProvideContainer is called, the implementation
		/// already knows its external object, and any notification it raises reaches this wrapper.
		/// </summary>
		internal XamInputGroup(Infragistics.Controls.Inputs.Implementation.InputGroup impl) 
		{
			_implementation = impl;
			// Gives the implementation a reference back to this control;
			// IWidgetExternalObject.InternalObject provides the link in the other direction.
			_implementation.ExternalObject = this;

			// The subscription depends on this cast. An implementation that does not implement
			// INotifyPropertyChanged yields null here, and this class then receives no change
			// notifications, so the mirrored properties keep their static defaults.
			var inpc = _implementation as INotifyPropertyChanged;

			if (inpc != null)
			{
				// Each notification first passes the guard in OnImplementation_PropertyChangedImpl
				// before it reaches the mirroring switch.
				inpc.PropertyChanged += OnImplementation_PropertyChangedImpl;
			}

			// Called last, so the style key, load hooks and content grid are set up on a wrapper
			// that is already fully linked. It is private and non-virtual, so no override can run
			// before the fields above are assigned.
			this.OnCreateImplementation();
		}

		#endregion
		#region ActualBackgroundColor

		/// <summary>
		/// Private key for a read-only Brush. Its default is resolved once, when the class's static
		/// fields initialize, by asking ThemeResolver for the "BackgroundColor" value of the Line
		/// display type under the implementation's initial theme and resolver. Only
		/// OnImplementation_PropertyChanged writes instance values, so every control reads this
		/// shared default until its implementation reports ActualBackgroundColor.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualBackgroundColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualBackgroundColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "BackgroundColor"),
				(System.Windows.PropertyChangedCallback)null);

		/// <summary>
		/// Public identifier taken from the key. Outside code can read it and bind to it, but
		/// calling SetValue with this identifier instead of the key throws
		/// InvalidOperationException, because WPF rejects writes to a read-only property made
		/// without its key.
		/// </summary>
		public static readonly System.Windows.DependencyProperty ActualBackgroundColorProperty =
			ActualBackgroundColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualBackgroundColorProperty);
			}
			// Writing through the key is the only way to set a read-only dependency property, and
			// this setter is private, so only code inside this class can change the value.
			private set
			{
				SetValue(XamInputGroup.ActualBackgroundColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualBorderColor

		/// <summary>
		/// Read-only Brush that mirrors the implementation's ActualBorderColor, with the theme key
		/// "BorderColor". The default Brush object lives in the property metadata, so every
		/// instance that has not yet received a value returns that one shared object.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualBorderColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "BorderColor"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualBorderColorProperty =
			ActualBorderColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualBorderColorProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualBorderColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualBorderWidth

		/// <summary>
		/// Read-only double resolved from the "BorderWidth" theme key. The writable BorderWidth
		/// defaults to a fixed NaN, but this one starts from whatever ResolveDouble returned during
		/// static initialization.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualBorderWidthPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "BorderWidth"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualBorderWidthProperty =
			ActualBorderWidthPropertyKey.DependencyProperty;

		public double ActualBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualBorderWidthProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualBorderWidthPropertyKey, value);
			}
		}

		#endregion
		#region ActualContentPadding

		/// <summary>
		/// Read-only Thickness resolved from the "ContentPadding" theme key. Thickness is a struct,
		/// so SetValue stores a boxed copy. A later change on the implementation side shows up here
		/// only after an ActualContentPadding notification, or a full refresh, reads it again.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualContentPaddingPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualContentPadding",
				typeof(System.Windows.Thickness),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveThickness(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "ContentPadding"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualContentPaddingProperty =
			ActualContentPaddingPropertyKey.DependencyProperty;

		public System.Windows.Thickness ActualContentPadding
		{
			get
			{
				return (System.Windows.Thickness)GetValue(XamInputGroup.ActualContentPaddingProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualContentPaddingPropertyKey, value);
			}
		}

		#endregion
		#region ActualCornerRadius

		/// <summary>
		/// Read-only CornerRadius whose default comes from ResolveCornerRadius for "CornerRadius".
		/// The refresh code writes it in two places, in the empty-name branch and in its own case,
		/// each time with SetValue on this key.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualCornerRadiusPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualCornerRadius",
				typeof(System.Windows.CornerRadius),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveCornerRadius(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "CornerRadius"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualCornerRadiusProperty =
			ActualCornerRadiusPropertyKey.DependencyProperty;

		public System.Windows.CornerRadius ActualCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)GetValue(XamInputGroup.ActualCornerRadiusProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualCornerRadiusPropertyKey, value);
			}
		}

		#endregion
		#region ActualDensity

		/// <summary>
		/// Read-only density whose default is the fixed value ControlDisplayDensity.Minimal rather
		/// than a theme lookup. The writable Density has the same default, so both read Minimal on
		/// a new control until the implementation reports otherwise.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualDensityPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualDensity",
				typeof(Infragistics.Controls.Theming.Implementation.ControlDisplayDensity),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal,
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualDensityProperty =
			ActualDensityPropertyKey.DependencyProperty;

		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)GetValue(XamInputGroup.ActualDensityProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualDensityPropertyKey, value);
			}
		}

		#endregion
		#region ActualFocusBorderColor

		/// <summary>
		/// Read-only focus border Brush, resolved by default from "FocusBorderColor". Its writable
		/// sources are FocusBorderColor and the four prefixed FocusBorderColor properties, but this
		/// class never computes the value from them; it only copies the implementation's
		/// ActualFocusBorderColor.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusBorderColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualFocusBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusBorderColor"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualFocusBorderColorProperty =
			ActualFocusBorderColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualFocusBorderColorProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualFocusBorderColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualFocusBorderWidth

		/// <summary>
		/// Read-only double from the "FocusBorderWidth" key. A notification with an empty name
		/// overwrites it along with every other mirrored value, so it does not need a notification
		/// of its own to be brought up to date.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusBorderWidthPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualFocusBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusBorderWidth"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualFocusBorderWidthProperty =
			ActualFocusBorderWidthPropertyKey.DependencyProperty;

		public double ActualFocusBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualFocusBorderWidthProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualFocusBorderWidthPropertyKey, value);
			}
		}

		#endregion
		#region ActualFocusUnderlineColor

		/// <summary>
		/// Read-only Brush from the "FocusUnderlineColor" key. FocusUnderlineColorProperty and its
		/// four prefixed variants all feed the implementation; this property only receives the
		/// result.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusUnderlineColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualFocusUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusUnderlineColor"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualFocusUnderlineColorProperty =
			ActualFocusUnderlineColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualFocusUnderlineColorProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualFocusUnderlineColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualFocusUnderlineOpacity

		/// <summary>
		/// Read-only double from the "FocusUnderlineOpacity" key. Nothing here clamps it to the
		/// range 0 to 1; it holds exactly the number the implementation reports.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusUnderlineOpacityPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualFocusUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusUnderlineOpacity"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualFocusUnderlineOpacityProperty =
			ActualFocusUnderlineOpacityPropertyKey.DependencyProperty;

		public double ActualFocusUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualFocusUnderlineOpacityProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualFocusUnderlineOpacityPropertyKey, value);
			}
		}

		#endregion
		#region ActualFocusUnderlineRippleOpacity

		/// <summary>
		/// Read-only double from the "FocusUnderlineRippleOpacity" key. A notification with this
		/// name is handled in two steps: the first switch copies
		/// Implementation.ActualFocusUnderlineRippleOpacity through this key, and the second switch
		/// re-raises PropertyChanged with the same name.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualFocusUnderlineRippleOpacityPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualFocusUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualFocusUnderlineRippleOpacityProperty =
			ActualFocusUnderlineRippleOpacityPropertyKey.DependencyProperty;

		public double ActualFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityPropertyKey, value);
			}
		}

		#endregion
		#region ActualHoverUnderlineColor

		/// <summary>
		/// Read-only Brush from the "HoverUnderlineColor" key. Template bindings to it stay
		/// current, because SetValue on the key raises the ordinary dependency property change that
		/// bindings watch, separately from the PropertyChanged event raised afterwards.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualHoverUnderlineColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualHoverUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "HoverUnderlineColor"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualHoverUnderlineColorProperty =
			ActualHoverUnderlineColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualHoverUnderlineColorProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualHoverUnderlineColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualHoverUnderlineOpacity

		/// <summary>
		/// Read-only double from the "HoverUnderlineOpacity" key. Its writable sources,
		/// HoverUnderlineOpacity and its four prefixed variants, all default to NaN, while this
		/// mirror starts from a resolved theme value.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualHoverUnderlineOpacityPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualHoverUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "HoverUnderlineOpacity"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualHoverUnderlineOpacityProperty =
			ActualHoverUnderlineOpacityPropertyKey.DependencyProperty;

		public double ActualHoverUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualHoverUnderlineOpacityProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualHoverUnderlineOpacityPropertyKey, value);
			}
		}

		#endregion
		#region ActualHoverUnderlineWidth

		/// <summary>
		/// Read-only double from the "HoverUnderlineWidth" key. The theme lookup runs in a static
		/// initializer, so an exception thrown by ThemeResolver would surface as a
		/// TypeInitializationException the first time XamInputGroup is used.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualHoverUnderlineWidthPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualHoverUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "HoverUnderlineWidth"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualHoverUnderlineWidthProperty =
			ActualHoverUnderlineWidthPropertyKey.DependencyProperty;

		public double ActualHoverUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualHoverUnderlineWidthProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualHoverUnderlineWidthPropertyKey, value);
			}
		}

		#endregion
		#region ActualIsExpanded

		/// <summary>
		/// Read-only bool with a fixed default of false and no theme lookup. It is mirrored
		/// separately from the writable IsExpanded, so the two can differ whenever the
		/// implementation reports one name without the other.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualIsExpandedPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualIsExpanded",
				typeof(bool),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				false,
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualIsExpandedProperty =
			ActualIsExpandedPropertyKey.DependencyProperty;

		public bool ActualIsExpanded
		{
			get
			{
				return (bool)GetValue(XamInputGroup.ActualIsExpandedProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualIsExpandedPropertyKey, value);
			}
		}

		#endregion
		#region ActualUnderlineColor

		/// <summary>
		/// Read-only Brush from the "UnderlineColor" key. Its writable sibling UnderlineColor
		/// defaults to null, while this default is a resolved brush.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUnderlineColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineColor"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualUnderlineColorProperty =
			ActualUnderlineColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualUnderlineColorProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualUnderlineColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualUnderlineOpacity

		/// <summary>
		/// Unlike the other Actual properties, this one is registered as writable with a public
		/// setter, and its change callback pushes the value into
		/// Implementation.ActualUnderlineOpacity. The refresh code therefore updates it with
		/// SetCurrentValue instead of a key, so a binding or local value placed on it stays in
		/// place when the implementation reports a new number.
		/// </summary>
		public static readonly System.Windows.DependencyProperty ActualUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("ActualUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineOpacity"),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    // Example: assigning 0.5 runs this callback, which sets the guard to
                    // "ActualUnderlineOpacity", writes 0.5 into the implementation and restores
                    // the guard. An ActualUnderlineOpacity notification raised inside that write
                    // is not copied back.
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.ActualUnderlineOpacity = (double)v, nameof(ActualUnderlineOpacity));
				});

		public double ActualUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualUnderlineOpacityProperty);
			}
			// Public setter, so callers can write this Actual value directly. The write reaches
			// the implementation only through the registered callback, and only when WPF sees that
			// the value has changed.
			set
			{
				SetValue(XamInputGroup.ActualUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region ActualUnderlineRippleColor

		/// <summary>
		/// Read-only Brush from the "UnderlineRippleColor" key. Its change callback is null, so an
		/// update triggers nothing in this class beyond the normal property change; the matching
		/// PropertyChanged event comes from the second switch in OnImplementation_PropertyChanged.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUnderlineRippleColorPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineRippleColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineRippleColor"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualUnderlineRippleColorProperty =
			ActualUnderlineRippleColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.ActualUnderlineRippleColorProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualUnderlineRippleColorPropertyKey, value);
			}
		}

		#endregion
		#region ActualUnderlineRippleOpacity

		/// <summary>
		/// Read-only double from the "UnderlineRippleOpacity" key. Each theme-backed default in
		/// this class passes its property name without the Actual prefix as the key string.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUnderlineRippleOpacityPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineRippleOpacity"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualUnderlineRippleOpacityProperty =
			ActualUnderlineRippleOpacityPropertyKey.DependencyProperty;

		public double ActualUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualUnderlineRippleOpacityProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualUnderlineRippleOpacityPropertyKey, value);
			}
		}

		#endregion
		#region ActualUnderlineRippleWidth

		/// <summary>
		/// Read-only double from the "UnderlineRippleWidth" key. Every theme-backed default passes
		/// the implementation enum's Line member, so whatever DisplayType a control uses later, its
		/// values before the first notification are the Line values.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUnderlineRippleWidthPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineRippleWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineRippleWidth"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualUnderlineRippleWidthProperty =
			ActualUnderlineRippleWidthPropertyKey.DependencyProperty;

		public double ActualUnderlineRippleWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualUnderlineRippleWidthProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualUnderlineRippleWidthPropertyKey, value);
			}
		}

		#endregion
		#region ActualUnderlineWidth

		/// <summary>
		/// Read-only double from the "UnderlineWidth" key, the last of the theme-resolved defaults.
		/// Like the others, it is refreshed as a group whenever the implementation raises a
		/// notification with a null or empty name.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUnderlineWidthPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Controls.Inputs.Implementation.InputGroup._initialTheme, Infragistics.Controls.Inputs.Implementation.InputGroup.Resolver, Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType.Line, "UnderlineWidth"),
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty ActualUnderlineWidthProperty =
			ActualUnderlineWidthPropertyKey.DependencyProperty;

		public double ActualUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.ActualUnderlineWidthProperty);
			}
			private set
			{
				SetValue(XamInputGroup.ActualUnderlineWidthPropertyKey, value);
			}
		}

		#endregion
		#region BackgroundColor

		/// <summary>
		/// Writable Brush with a null default. The callback casts the new value to Brush, which
		/// also lets null through, and hands it to Implementation.BackgroundColor inside
		/// SetInnerProperty. When the implementation later reports BackgroundColor, SetCurrentValue
		/// writes its value back without replacing the binding or local value that supplied it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BackgroundColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BackgroundColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    // The lambda receives the control typed as XamInputGroup because
                    // SetInnerProperty is generic over T, which gives it access to the internal
                    // Implementation property. The name comes from nameof, so it matches the case
                    // label used by the refresh switches.
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BackgroundColor = (System.Windows.Media.Brush)v, nameof(BackgroundColor));
				});

		public System.Windows.Media.Brush BackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BackgroundColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BackgroundColorProperty, value);
			}
		}

		#endregion
		#region BaseTheme

		/// <summary>
		/// Writable theme selector that defaults to BaseControlTheme.Default and is forwarded like
		/// any other input. This class does not recompute any Actual value when the theme changes;
		/// those values update only when the implementation raises their names.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BaseThemeProperty =
			Infragistics.DependencyPropertyUtilities.Register("BaseTheme",
				typeof(Infragistics.Controls.Theming.Implementation.BaseControlTheme),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Theming.Implementation.BaseControlTheme.Default,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (Infragistics.Controls.Theming.Implementation.BaseControlTheme)v, nameof(BaseTheme));
				});

		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)GetValue(XamInputGroup.BaseThemeProperty);
			}
			set
			{
				SetValue(XamInputGroup.BaseThemeProperty, value);
			}
		}

		#endregion
		#region BorderColor

		/// <summary>
		/// Writable Brush input, null by default. GetValue returns null until something sets it,
		/// and the first full refresh may replace that with whatever Implementation.BorderColor
		/// holds, because the empty-name branch copies every writable property.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderColor = (System.Windows.Media.Brush)v, nameof(BorderColor));
				});

		public System.Windows.Media.Brush BorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeBackgroundColor

		/// <summary>
		/// First of the nineteen BorderType-prefixed inputs, a Brush that defaults to null. Each
		/// prefixed property is a separate value in the implementation; this class neither copies
		/// it into BackgroundColor nor falls back to BackgroundColor when it is null.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeBackgroundColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeBackgroundColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeBackgroundColor = (System.Windows.Media.Brush)v, nameof(BorderTypeBackgroundColor));
				});

		public System.Windows.Media.Brush BorderTypeBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeBackgroundColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeBackgroundColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeBorderColor

		/// <summary>
		/// BorderType-prefixed border Brush, null by default and forwarded to
		/// Implementation.BorderTypeBorderColor. ClearValue returns the dependency property to
		/// null, which fires the callback and passes null to the implementation.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeBorderColor = (System.Windows.Media.Brush)v, nameof(BorderTypeBorderColor));
				});

		public System.Windows.Media.Brush BorderTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeBorderColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeBorderWidth

		/// <summary>
		/// BorderType-prefixed double that defaults to NaN. The callback unboxes with (double)v,
		/// and because the property type is double, WPF rejects a value of any other type before
		/// the callback runs.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeBorderWidth = (double)v, nameof(BorderTypeBorderWidth));
				});

		public double BorderTypeBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeBorderWidthProperty, value);
			}
		}

		#endregion
		#region BorderTypeContentPadding

		/// <summary>
		/// BorderType-prefixed Thickness whose default has NaN on all four sides. That default is
		/// created once in the static initializer and is held boxed in the metadata.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeContentPaddingProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeContentPadding",
				typeof(System.Windows.Thickness),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeContentPadding = (System.Windows.Thickness)v, nameof(BorderTypeContentPadding));
				});

		public System.Windows.Thickness BorderTypeContentPadding
		{
			get
			{
				return (System.Windows.Thickness)GetValue(XamInputGroup.BorderTypeContentPaddingProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeContentPaddingProperty, value);
			}
		}

		#endregion
		#region BorderTypeCornerRadius

		/// <summary>
		/// BorderType-prefixed CornerRadius that defaults to NaN at all four corners. Nothing in
		/// this class checks the corner values before forwarding them, so a CornerRadius with NaN
		/// corners reaches the implementation as it is.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeCornerRadiusProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeCornerRadius",
				typeof(System.Windows.CornerRadius),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeCornerRadius = (System.Windows.CornerRadius)v, nameof(BorderTypeCornerRadius));
				});

		public System.Windows.CornerRadius BorderTypeCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)GetValue(XamInputGroup.BorderTypeCornerRadiusProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeCornerRadiusProperty, value);
			}
		}

		#endregion
		#region BorderTypeFocusBorderColor

		/// <summary>
		/// BorderType-prefixed focus border Brush. Setting it again to the same Brush instance is
		/// not a change, so WPF skips the callback and the implementation is not called.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeFocusBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeFocusBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeFocusBorderColor = (System.Windows.Media.Brush)v, nameof(BorderTypeFocusBorderColor));
				});

		public System.Windows.Media.Brush BorderTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeFocusBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeFocusBorderColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeFocusBorderWidth

		/// <summary>
		/// BorderType-prefixed focus border width, NaN by default. Example: setting 2 and then 2
		/// again runs the callback once, because the second write equals the stored value.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeFocusBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeFocusBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeFocusBorderWidth = (double)v, nameof(BorderTypeFocusBorderWidth));
				});

		public double BorderTypeFocusBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeFocusBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, value);
			}
		}

		#endregion
		#region BorderTypeFocusUnderlineColor

		/// <summary>
		/// BorderType-prefixed focus underline Brush. When the implementation reports this name,
		/// this class raises its own PropertyChanged with the same name. A change made through this
		/// property itself is reported only by the dependency property system, because the guard
		/// swallows the implementation's echo.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeFocusUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeFocusUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeFocusUnderlineColor = (System.Windows.Media.Brush)v, nameof(BorderTypeFocusUnderlineColor));
				});

		public System.Windows.Media.Brush BorderTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeFocusUnderlineOpacity

		/// <summary>
		/// BorderType-prefixed focus underline opacity, NaN by default. It has no read-only partner
		/// of its own; ActualFocusUnderlineOpacity is the single mirrored focus underline opacity.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeFocusUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeFocusUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeFocusUnderlineOpacity = (double)v, nameof(BorderTypeFocusUnderlineOpacity));
				});

		public double BorderTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region BorderTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// BorderType-prefixed focus ripple opacity, forwarded as a raw double. Its default is NaN,
		/// and no range check is applied on the way in.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeFocusUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeFocusUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeFocusUnderlineRippleOpacity = (double)v, nameof(BorderTypeFocusUnderlineRippleOpacity));
				});

		public double BorderTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region BorderTypeHoverUnderlineColor

		/// <summary>
		/// BorderType-prefixed hover underline Brush. Its refresh case uses SetCurrentValue, which
		/// runs the callback again when the value differs. That callback pushes the same value back
		/// under the guard, so any repeat notification from the implementation for this name is
		/// dropped.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeHoverUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeHoverUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeHoverUnderlineColor = (System.Windows.Media.Brush)v, nameof(BorderTypeHoverUnderlineColor));
				});

		public System.Windows.Media.Brush BorderTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeHoverUnderlineOpacity

		/// <summary>
		/// BorderType-prefixed hover underline opacity. Reading it returns this control's stored
		/// dependency property value, not a fresh read of the implementation; the two agree only
		/// after a notification or a push.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeHoverUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeHoverUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeHoverUnderlineOpacity = (double)v, nameof(BorderTypeHoverUnderlineOpacity));
				});

		public double BorderTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region BorderTypeHoverUnderlineWidth

		/// <summary>
		/// BorderType-prefixed hover underline width. Names are matched as exact strings in the
		/// guard and in both switches, so a notification spelled differently from
		/// nameof(BorderTypeHoverUnderlineWidth) would not update it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeHoverUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeHoverUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeHoverUnderlineWidth = (double)v, nameof(BorderTypeHoverUnderlineWidth));
				});

		public double BorderTypeHoverUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region BorderTypeUnderlineColor

		/// <summary>
		/// BorderType-prefixed underline Brush, null until set. A value assigned by a style setter
		/// has style precedence; a later SetCurrentValue from the implementation changes the
		/// effective value without removing that setter.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeUnderlineColor = (System.Windows.Media.Brush)v, nameof(BorderTypeUnderlineColor));
				});

		public System.Windows.Media.Brush BorderTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeUnderlineColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeUnderlineOpacity

		/// <summary>
		/// BorderType-prefixed underline opacity. NaN is the default, so reading NaN does not show
		/// whether anything assigned it; ReadLocalValue returns DependencyProperty.UnsetValue until
		/// a local value is set, which tells an assigned NaN apart from the default.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeUnderlineOpacity = (double)v, nameof(BorderTypeUnderlineOpacity));
				});

		public double BorderTypeUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region BorderTypeUnderlineRippleColor

		/// <summary>
		/// BorderType-prefixed ripple Brush: a null value is stored and forwarded as null. The
		/// mirrored ripple colour is ActualUnderlineRippleColor.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeUnderlineRippleColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeUnderlineRippleColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeUnderlineRippleColor = (System.Windows.Media.Brush)v, nameof(BorderTypeUnderlineRippleColor));
				});

		public System.Windows.Media.Brush BorderTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, value);
			}
		}

		#endregion
		#region BorderTypeUnderlineRippleOpacity

		/// <summary>
		/// BorderType-prefixed ripple opacity. The guard and both switches take the name from
		/// nameof, so renaming the property changes all three together and they stay in agreement.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeUnderlineRippleOpacity = (double)v, nameof(BorderTypeUnderlineRippleOpacity));
				});

		public double BorderTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region BorderTypeUnderlineRippleWidth

		/// <summary>
		/// BorderType-prefixed ripple width, NaN by default. It is forwarded through the same
		/// generic SetInnerProperty as every other input, with T inferred as XamInputGroup from the
		/// cast of d.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeUnderlineRippleWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeUnderlineRippleWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeUnderlineRippleWidth = (double)v, nameof(BorderTypeUnderlineRippleWidth));
				});

		public double BorderTypeUnderlineRippleWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, value);
			}
		}

		#endregion
		#region BorderTypeUnderlineWidth

		/// <summary>
		/// Last of the nineteen BorderType-prefixed inputs, an underline width with a NaN default.
		/// The BoxType, LineType and SearchType groups repeat the same nineteen names with their
		/// own prefixes.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderTypeUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderTypeUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderTypeUnderlineWidth = (double)v, nameof(BorderTypeUnderlineWidth));
				});

		public double BorderTypeUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BorderTypeUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderTypeUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region BorderWidth

		/// <summary>
		/// Writable double, NaN until assigned. Example: setting BorderWidth to 2 runs the
		/// callback, which marks "BorderWidth", sets Implementation.BorderWidth to 2 and clears the
		/// mark. A "BorderWidth" notification raised during that call is ignored, while an
		/// "ActualBorderWidth" one is not and updates the read-only mirror through its key.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BorderWidth = (double)v, nameof(BorderWidth));
				});

		public double BorderWidth
		{
			get
			{
				// The unboxing cast never meets null here: the default is NaN, and WPF stores only
				// doubles in this property.
				return (double)GetValue(XamInputGroup.BorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BorderWidthProperty, value);
			}
		}

		#endregion
		#region BoxTypeBackgroundColor

		/// <summary>
		/// First of the nineteen BoxType-prefixed inputs, a Brush that defaults to null. It is
		/// stored and forwarded independently of BackgroundColor and of the other prefixed
		/// background colours.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeBackgroundColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeBackgroundColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeBackgroundColor = (System.Windows.Media.Brush)v, nameof(BoxTypeBackgroundColor));
				});

		public System.Windows.Media.Brush BoxTypeBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeBackgroundColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeBackgroundColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeBorderColor

		/// <summary>
		/// BoxType-prefixed border Brush. A data binding on it works with the two-way sync: the
		/// binding writes the dependency property, which pushes to the implementation, and changes
		/// from the implementation come back through SetCurrentValue without breaking the binding.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeBorderColor = (System.Windows.Media.Brush)v, nameof(BoxTypeBorderColor));
				});

		public System.Windows.Media.Brush BoxTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeBorderColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeBorderWidth

		/// <summary>
		/// BoxType-prefixed border width with a NaN default. Trace: the value 1 arrives, the
		/// callback unboxes 1.0, Implementation.BoxTypeBorderWidth becomes 1.0, and the guard goes
		/// back to its previous value, which is null unless another push is running.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeBorderWidth = (double)v, nameof(BoxTypeBorderWidth));
				});

		public double BoxTypeBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeBorderWidthProperty, value);
			}
		}

		#endregion
		#region BoxTypeContentPadding

		/// <summary>
		/// BoxType-prefixed Thickness with NaN on all four sides by default. A XAML value of "4"
		/// becomes 4 on every side through the Thickness converter before the callback sees it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeContentPaddingProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeContentPadding",
				typeof(System.Windows.Thickness),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeContentPadding = (System.Windows.Thickness)v, nameof(BoxTypeContentPadding));
				});

		public System.Windows.Thickness BoxTypeContentPadding
		{
			get
			{
				return (System.Windows.Thickness)GetValue(XamInputGroup.BoxTypeContentPaddingProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeContentPaddingProperty, value);
			}
		}

		#endregion
		#region BoxTypeCornerRadius

		/// <summary>
		/// BoxType-prefixed CornerRadius, NaN at every corner by default. The XAML value "2,2,0,0"
		/// becomes top-left 2, top-right 2, bottom-right 0 and bottom-left 0 through the
		/// CornerRadius converter.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeCornerRadiusProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeCornerRadius",
				typeof(System.Windows.CornerRadius),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeCornerRadius = (System.Windows.CornerRadius)v, nameof(BoxTypeCornerRadius));
				});

		public System.Windows.CornerRadius BoxTypeCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)GetValue(XamInputGroup.BoxTypeCornerRadiusProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeCornerRadiusProperty, value);
			}
		}

		#endregion
		#region BoxTypeFocusBorderColor

		/// <summary>
		/// BoxType-prefixed focus border Brush, null unless set. It has a case in both the refresh
		/// switch and the PropertyChanged switch, so changes on the implementation side update it
		/// and notify listeners.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeFocusBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeFocusBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeFocusBorderColor = (System.Windows.Media.Brush)v, nameof(BoxTypeFocusBorderColor));
				});

		public System.Windows.Media.Brush BoxTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeFocusBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeFocusBorderColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeFocusBorderWidth

		/// <summary>
		/// BoxType-prefixed focus border width, NaN by default. If it is set while another
		/// property's push is running, the SetInnerProperty calls nest, and the finally block
		/// restores the outer name afterwards.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeFocusBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeFocusBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeFocusBorderWidth = (double)v, nameof(BoxTypeFocusBorderWidth));
				});

		public double BoxTypeFocusBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeFocusBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, value);
			}
		}

		#endregion
		#region BoxTypeFocusUnderlineColor

		/// <summary>
		/// BoxType-prefixed focus underline Brush. Like every dependency property, it must be set
		/// on the thread that owns the control, and the forwarding into the implementation runs on
		/// that same thread inside the callback.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeFocusUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeFocusUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeFocusUnderlineColor = (System.Windows.Media.Brush)v, nameof(BoxTypeFocusUnderlineColor));
				});

		public System.Windows.Media.Brush BoxTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeFocusUnderlineOpacity

		/// <summary>
		/// BoxType-prefixed focus underline opacity with a NaN default and no clamping. An
		/// animation on it also drives the callback each time the animated value changes, so the
		/// implementation receives every new value.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeFocusUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeFocusUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeFocusUnderlineOpacity = (double)v, nameof(BoxTypeFocusUnderlineOpacity));
				});

		public double BoxTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region BoxTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// BoxType-prefixed focus ripple opacity. If the setter lambda throws, the finally block in
		/// SetInnerProperty still restores the guard, and the exception propagates through the
		/// property change to whoever called SetValue.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeFocusUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeFocusUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeFocusUnderlineRippleOpacity = (double)v, nameof(BoxTypeFocusUnderlineRippleOpacity));
				});

		public double BoxTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region BoxTypeHoverUnderlineColor

		/// <summary>
		/// BoxType-prefixed hover underline Brush, null by default. It is forwarded unchanged and
		/// is read again from Implementation.BoxTypeHoverUnderlineColor on every full refresh.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeHoverUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeHoverUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeHoverUnderlineColor = (System.Windows.Media.Brush)v, nameof(BoxTypeHoverUnderlineColor));
				});

		public System.Windows.Media.Brush BoxTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeHoverUnderlineOpacity

		/// <summary>
		/// BoxType-prefixed hover underline opacity. The read-only IsHovered flag is mirrored
		/// separately, and this class never switches between hover and non-hover values itself.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeHoverUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeHoverUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeHoverUnderlineOpacity = (double)v, nameof(BoxTypeHoverUnderlineOpacity));
				});

		public double BoxTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region BoxTypeHoverUnderlineWidth

		/// <summary>
		/// BoxType-prefixed hover underline width with a NaN default. Templates that need the
		/// resolved width bind to ActualHoverUnderlineWidth, which the implementation reports.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeHoverUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeHoverUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeHoverUnderlineWidth = (double)v, nameof(BoxTypeHoverUnderlineWidth));
				});

		public double BoxTypeHoverUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region BoxTypeUnderlineColor

		/// <summary>
		/// BoxType-prefixed underline Brush, null until set. Like every writable input here, it is
		/// both sent, through the callback, and received, through its case in the refresh switch.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeUnderlineColor = (System.Windows.Media.Brush)v, nameof(BoxTypeUnderlineColor));
				});

		public System.Windows.Media.Brush BoxTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeUnderlineColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeUnderlineOpacity

		/// <summary>
		/// BoxType-prefixed underline opacity. A read before any assignment yields NaN;
		/// double.IsNaN is the test to use, because NaN == NaN is false.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeUnderlineOpacity = (double)v, nameof(BoxTypeUnderlineOpacity));
				});

		public double BoxTypeUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region BoxTypeUnderlineRippleColor

		/// <summary>
		/// BoxType-prefixed ripple Brush that defaults to null. Replacing it with a different Brush
		/// instance that has the same colour is still a change to WPF, so the callback runs and
		/// forwards the new instance.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeUnderlineRippleColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeUnderlineRippleColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeUnderlineRippleColor = (System.Windows.Media.Brush)v, nameof(BoxTypeUnderlineRippleColor));
				});

		public System.Windows.Media.Brush BoxTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, value);
			}
		}

		#endregion
		#region BoxTypeUnderlineRippleOpacity

		/// <summary>
		/// BoxType-prefixed ripple opacity, NaN until set. The callback sends only e.NewValue; the
		/// previous value in e.OldValue is never passed to the implementation.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeUnderlineRippleOpacity = (double)v, nameof(BoxTypeUnderlineRippleOpacity));
				});

		public double BoxTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region BoxTypeUnderlineRippleWidth

		/// <summary>
		/// BoxType-prefixed ripple width. Because the default is NaN, the first assignment of any
		/// real number, including 0, counts as a change and runs the callback.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeUnderlineRippleWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeUnderlineRippleWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeUnderlineRippleWidth = (double)v, nameof(BoxTypeUnderlineRippleWidth));
				});

		public double BoxTypeUnderlineRippleWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, value);
			}
		}

		#endregion
		#region BoxTypeUnderlineWidth

		/// <summary>
		/// Last BoxType-prefixed input, an underline width that defaults to NaN and is forwarded to
		/// Implementation.BoxTypeUnderlineWidth without a range check.
		/// </summary>
		public static readonly System.Windows.DependencyProperty BoxTypeUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("BoxTypeUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.BoxTypeUnderlineWidth = (double)v, nameof(BoxTypeUnderlineWidth));
				});

		public double BoxTypeUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.BoxTypeUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.BoxTypeUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region ContentPadding

		/// <summary>
		/// Writable Thickness whose default has NaN on all four sides. A XAML value of "8,4"
		/// becomes left 8, top 4, right 8 and bottom 4 through the Thickness converter before the
		/// callback forwards it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty ContentPaddingProperty =
			Infragistics.DependencyPropertyUtilities.Register("ContentPadding",
				typeof(System.Windows.Thickness),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.ContentPadding = (System.Windows.Thickness)v, nameof(ContentPadding));
				});

		public System.Windows.Thickness ContentPadding
		{
			get
			{
				return (System.Windows.Thickness)GetValue(XamInputGroup.ContentPaddingProperty);
			}
			set
			{
				SetValue(XamInputGroup.ContentPaddingProperty, value);
			}
		}

		#endregion
		#region CornerRadius

		/// <summary>
		/// Writable CornerRadius, NaN at every corner by default. Control defines no CornerRadius
		/// of its own, so this is a new property rather than one that hides an inherited member.
		/// </summary>
		public static readonly System.Windows.DependencyProperty CornerRadiusProperty =
			Infragistics.DependencyPropertyUtilities.Register("CornerRadius",
				typeof(System.Windows.CornerRadius),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.CornerRadius = (System.Windows.CornerRadius)v, nameof(CornerRadius));
				});

		public System.Windows.CornerRadius CornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)GetValue(XamInputGroup.CornerRadiusProperty);
			}
			set
			{
				SetValue(XamInputGroup.CornerRadiusProperty, value);
			}
		}

		#endregion
		#region Density

		/// <summary>
		/// Writable density that defaults to ControlDisplayDensity.Minimal, the same fixed default
		/// as ActualDensity. The enum is unboxed and passed on; values outside the defined members
		/// are not filtered here.
		/// </summary>
		public static readonly System.Windows.DependencyProperty DensityProperty =
			Infragistics.DependencyPropertyUtilities.Register("Density",
				typeof(Infragistics.Controls.Theming.Implementation.ControlDisplayDensity),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.Density = (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)v, nameof(Density));
				});

		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)GetValue(XamInputGroup.DensityProperty);
			}
			set
			{
				SetValue(XamInputGroup.DensityProperty, value);
			}
		}

		#endregion
		#region DisplayType

		/// <summary>
		/// Writable display type using the public enum, with Line as the default. The theme
		/// defaults of the Actual properties were resolved with the implementation enum's Line
		/// member, and the callback converts between the two enums.
		/// </summary>
		public static readonly System.Windows.DependencyProperty DisplayTypeProperty =
			Infragistics.DependencyPropertyUtilities.Register("DisplayType",
				typeof(Infragistics.Controls.Inputs.InputGroupDisplayType),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				Infragistics.Controls.Inputs.InputGroupDisplayType.Line,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    // Unboxes to the public enum first, then casts to the implementation's enum by
                    // number. This depends on both enums giving each member the same underlying
                    // value; the refresh code casts back in the same way.
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.DisplayType = (Infragistics.Controls.Inputs.Implementation.InputGroupDisplayType)(InputGroupDisplayType)v, nameof(DisplayType));
				});

		public Infragistics.Controls.Inputs.InputGroupDisplayType DisplayType
		{
			get
			{
				return (Infragistics.Controls.Inputs.InputGroupDisplayType)GetValue(XamInputGroup.DisplayTypeProperty);
			}
			set
			{
				SetValue(XamInputGroup.DisplayTypeProperty, value);
			}
		}

		#endregion
		#region FocusBorderColor

		/// <summary>
		/// Writable focus border Brush without a prefix, null by default. ActualFocusBorderColor is
		/// the mirrored result; reading FocusBorderColor gives only what was set here or copied
		/// back from Implementation.FocusBorderColor.
		/// </summary>
		public static readonly System.Windows.DependencyProperty FocusBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("FocusBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.FocusBorderColor = (System.Windows.Media.Brush)v, nameof(FocusBorderColor));
				});

		public System.Windows.Media.Brush FocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.FocusBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.FocusBorderColorProperty, value);
			}
		}

		#endregion
		#region FocusBorderWidth

		/// <summary>
		/// Writable focus border width, NaN by default. The callback runs after WPF has stored the
		/// new value, so any code the implementation triggers that reads FocusBorderWidth from this
		/// control already sees the new number.
		/// </summary>
		public static readonly System.Windows.DependencyProperty FocusBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("FocusBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.FocusBorderWidth = (double)v, nameof(FocusBorderWidth));
				});

		public double FocusBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.FocusBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.FocusBorderWidthProperty, value);
			}
		}

		#endregion
		#region FocusUnderlineColor

		/// <summary>
		/// Writable focus underline Brush. XAML and bindings write it through this public
		/// identifier, not through the CLR property, so any logic added to the CLR setter would be
		/// skipped; the registered callback is what runs in every case.
		/// </summary>
		public static readonly System.Windows.DependencyProperty FocusUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("FocusUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.FocusUnderlineColor = (System.Windows.Media.Brush)v, nameof(FocusUnderlineColor));
				});

		public System.Windows.Media.Brush FocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.FocusUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.FocusUnderlineColorProperty, value);
			}
		}

		#endregion
		#region FocusUnderlineOpacity

		/// <summary>
		/// Writable focus underline opacity, NaN by default. Any double, including negative numbers
		/// or numbers above 1, is accepted and forwarded; the registration passes only a change
		/// callback and no validation.
		/// </summary>
		public static readonly System.Windows.DependencyProperty FocusUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("FocusUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.FocusUnderlineOpacity = (double)v, nameof(FocusUnderlineOpacity));
				});

		public double FocusUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.FocusUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.FocusUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region FocusUnderlineRippleOpacity

		/// <summary>
		/// Writable focus ripple opacity. A storyboard that animates it calls the callback on each
		/// animated change, so every intermediate opacity is pushed to
		/// Implementation.FocusUnderlineRippleOpacity.
		/// </summary>
		public static readonly System.Windows.DependencyProperty FocusUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("FocusUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.FocusUnderlineRippleOpacity = (double)v, nameof(FocusUnderlineRippleOpacity));
				});

		public double FocusUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.FocusUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region HoverUnderlineColor

		/// <summary>
		/// Writable hover underline Brush. The static callback lambda captures nothing and casts d
		/// to XamInputGroup, a cast that also accepts derived classes, so subclasses keep this
		/// forwarding.
		/// </summary>
		public static readonly System.Windows.DependencyProperty HoverUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("HoverUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.HoverUnderlineColor = (System.Windows.Media.Brush)v, nameof(HoverUnderlineColor));
				});

		public System.Windows.Media.Brush HoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.HoverUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.HoverUnderlineColorProperty, value);
			}
		}

		#endregion
		#region HoverUnderlineOpacity

		/// <summary>
		/// Writable hover underline opacity. When the implementation reports a value equal to the
		/// one already stored, SetCurrentValue finds no change, so neither the callback nor a
		/// second push happens, although PropertyChanged is still raised for the name.
		/// </summary>
		public static readonly System.Windows.DependencyProperty HoverUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("HoverUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.HoverUnderlineOpacity = (double)v, nameof(HoverUnderlineOpacity));
				});

		public double HoverUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.HoverUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.HoverUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region HoverUnderlineWidth

		/// <summary>
		/// Writable hover underline width, NaN until set; its mirrored result is
		/// ActualHoverUnderlineWidth.
		/// </summary>
		public static readonly System.Windows.DependencyProperty HoverUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("HoverUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.HoverUnderlineWidth = (double)v, nameof(HoverUnderlineWidth));
				});

		public double HoverUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.HoverUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.HoverUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region IBSImplementation
		/// <summary>
		/// Internal accessor used by the property callbacks and the refresh code. It returns the
		/// readonly field, so the same implementation object is returned every time.
		/// </summary>
		internal Infragistics.Controls.Inputs.Implementation.InputGroup Implementation
		{ get { return this._implementation; } }
		#endregion
		#region InternalObject
		/// <summary>
		/// Explicit interface member, reachable only through an IWidgetExternalObject reference. It
		/// exposes the wrapped implementation, the counterpart of the ExternalObject link set in
		/// the constructor.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{ get { return this.Implementation; } }
		#endregion
		#region InputHasValue

		/// <summary>
		/// Read-only bool, false by default. It changes only through the implementation's
		/// InputHasValue notification or a full refresh; nothing in this class inspects the Inputs
		/// collection to compute it.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey InputHasValuePropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("InputHasValue",
				typeof(bool),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				false,
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty InputHasValueProperty =
			InputHasValuePropertyKey.DependencyProperty;

		public bool InputHasValue
		{
			get
			{
				return (bool)GetValue(XamInputGroup.InputHasValueProperty);
			}
			private set
			{
				SetValue(XamInputGroup.InputHasValuePropertyKey, value);
			}
		}

		#endregion
		#region Inputs

		[System.Runtime.CompilerServices.JsonAPITreatAsCollection]
		public Infragistics.Controls.Inputs.InputGroupInputCollection Inputs
		{
			get
			{
				// Converts the implementation's collection with WidgetUtilities.ToExternalObject
				// and casts the result to InputGroupInputCollection; the cast throws
				// InvalidCastException if another type comes back. The collection is reached only
				// through the implementation.
				return (Infragistics.Controls.Inputs.InputGroupInputCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(Implementation.Inputs);
			}
		}

		#endregion
		#region IsDisabled

		/// <summary>
		/// Writable bool, false by default, forwarded to Implementation.IsDisabled. It is separate
		/// from the IsEnabled that Control inherits, and this class does not link the two.
		/// </summary>
		public static readonly System.Windows.DependencyProperty IsDisabledProperty =
			Infragistics.DependencyPropertyUtilities.Register("IsDisabled",
				typeof(bool),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				false,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, nameof(IsDisabled));
				});

		public bool IsDisabled
		{
			get
			{
				return (bool)GetValue(XamInputGroup.IsDisabledProperty);
			}
			set
			{
				SetValue(XamInputGroup.IsDisabledProperty, value);
			}
		}

		#endregion
		#region IsExpanded

		/// <summary>
		/// Writable bool, false by default. Its read-only partner ActualIsExpanded is mirrored from
		/// its own notification, so setting IsExpanded changes the Actual value only if the
		/// implementation reports ActualIsExpanded.
		/// </summary>
		public static readonly System.Windows.DependencyProperty IsExpandedProperty =
			Infragistics.DependencyPropertyUtilities.Register("IsExpanded",
				typeof(bool),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				false,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.IsExpanded = (bool)v, nameof(IsExpanded));
				});

		public bool IsExpanded
		{
			get
			{
				return (bool)GetValue(XamInputGroup.IsExpandedProperty);
			}
			set
			{
				SetValue(XamInputGroup.IsExpandedProperty, value);
			}
		}

		#endregion
		#region IsFocused

		/// <summary>
		/// Read-only bool that hides the IsFocused property and identifier inherited from
		/// UIElement. Code that reads it through a XamInputGroup reference gets the
		/// implementation's mirrored focus flag, while code that reads it through a UIElement
		/// reference gets WPF's own keyboard focus state.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey IsFocusedPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("IsFocused",
				typeof(bool),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				false,
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty IsFocusedProperty =
			IsFocusedPropertyKey.DependencyProperty;

		public bool IsFocused
		{
			get
			{
				return (bool)GetValue(XamInputGroup.IsFocusedProperty);
			}
			private set
			{
				SetValue(XamInputGroup.IsFocusedPropertyKey, value);
			}
		}

		#endregion
		#region IsHovered

		/// <summary>
		/// Read-only bool, false by default, mirrored from the implementation's hover state.
		/// UIElement's IsMouseOver is not consulted or linked by this class.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey IsHoveredPropertyKey =
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly("IsHovered",
				typeof(bool),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				false,
				(System.Windows.PropertyChangedCallback)null);

		public static readonly System.Windows.DependencyProperty IsHoveredProperty =
			IsHoveredPropertyKey.DependencyProperty;

		public bool IsHovered
		{
			get
			{
				return (bool)GetValue(XamInputGroup.IsHoveredProperty);
			}
			private set
			{
				SetValue(XamInputGroup.IsHoveredPropertyKey, value);
			}
		}

		#endregion
		#region LineTypeBackgroundColor

		/// <summary>
		/// First of the nineteen LineType-prefixed inputs, a Brush that starts as null. DisplayType
		/// also defaults to Line, but this class does not read DisplayType when forwarding, so the
		/// value is sent whatever the current DisplayType is.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeBackgroundColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeBackgroundColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeBackgroundColor = (System.Windows.Media.Brush)v, nameof(LineTypeBackgroundColor));
				});

		public System.Windows.Media.Brush LineTypeBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeBackgroundColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeBackgroundColorProperty, value);
			}
		}

		#endregion
		#region LineTypeBorderColor

		/// <summary>
		/// LineType-prefixed border Brush. XAML text such as a colour name is turned into a brush
		/// by the Brush type converter before the callback forwards it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeBorderColor = (System.Windows.Media.Brush)v, nameof(LineTypeBorderColor));
				});

		public System.Windows.Media.Brush LineTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeBorderColorProperty, value);
			}
		}

		#endregion
		#region LineTypeBorderWidth

		/// <summary>
		/// LineType-prefixed border width, NaN by default. A binding to a changing source pushes
		/// each new value through the callback, one implementation write per change.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeBorderWidth = (double)v, nameof(LineTypeBorderWidth));
				});

		public double LineTypeBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeBorderWidthProperty, value);
			}
		}

		#endregion
		#region LineTypeContentPadding

		/// <summary>
		/// LineType-prefixed Thickness with NaN on every side. Assigning new Thickness(0) differs
		/// from the NaN default, so it counts as a change and is forwarded.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeContentPaddingProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeContentPadding",
				typeof(System.Windows.Thickness),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeContentPadding = (System.Windows.Thickness)v, nameof(LineTypeContentPadding));
				});

		public System.Windows.Thickness LineTypeContentPadding
		{
			get
			{
				return (System.Windows.Thickness)GetValue(XamInputGroup.LineTypeContentPaddingProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeContentPaddingProperty, value);
			}
		}

		#endregion
		#region LineTypeCornerRadius

		/// <summary>
		/// LineType-prefixed CornerRadius. A XAML value of "3" yields 3 at all four corners through
		/// the converter.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeCornerRadiusProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeCornerRadius",
				typeof(System.Windows.CornerRadius),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeCornerRadius = (System.Windows.CornerRadius)v, nameof(LineTypeCornerRadius));
				});

		public System.Windows.CornerRadius LineTypeCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)GetValue(XamInputGroup.LineTypeCornerRadiusProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeCornerRadiusProperty, value);
			}
		}

		#endregion
		#region LineTypeFocusBorderColor

		/// <summary>
		/// LineType-prefixed focus border Brush. A template trigger that sets it takes trigger
		/// precedence, and the callback fires each time the trigger switches the effective value.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeFocusBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeFocusBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeFocusBorderColor = (System.Windows.Media.Brush)v, nameof(LineTypeFocusBorderColor));
				});

		public System.Windows.Media.Brush LineTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeFocusBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeFocusBorderColorProperty, value);
			}
		}

		#endregion
		#region LineTypeFocusBorderWidth

		/// <summary>
		/// LineType-prefixed focus border width with a NaN default. A value of
		/// double.PositiveInfinity is stored and forwarded as it is, because only the type is
		/// checked.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeFocusBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeFocusBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeFocusBorderWidth = (double)v, nameof(LineTypeFocusBorderWidth));
				});

		public double LineTypeFocusBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeFocusBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeFocusBorderWidthProperty, value);
			}
		}

		#endregion
		#region LineTypeFocusUnderlineColor

		/// <summary>
		/// LineType-prefixed focus underline Brush. The CLR property and
		/// GetValue(LineTypeFocusUnderlineColorProperty) return the same object; the wrapper only
		/// casts it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeFocusUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeFocusUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeFocusUnderlineColor = (System.Windows.Media.Brush)v, nameof(LineTypeFocusUnderlineColor));
				});

		public System.Windows.Media.Brush LineTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeFocusUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, value);
			}
		}

		#endregion
		#region LineTypeFocusUnderlineOpacity

		/// <summary>
		/// LineType-prefixed focus underline opacity. Example: the implementation changes it on its
		/// own to 0.8 and reports it; SetCurrentValue stores 0.8 here, the callback pushes 0.8 back
		/// under the guard, and PropertyChanged fires with this name.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeFocusUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeFocusUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeFocusUnderlineOpacity = (double)v, nameof(LineTypeFocusUnderlineOpacity));
				});

		public double LineTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region LineTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// LineType-prefixed focus ripple opacity, NaN until set. It is one of five
		/// FocusUnderlineRippleOpacity inputs, four prefixed and one unprefixed, and each is stored
		/// and forwarded separately.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeFocusUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeFocusUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeFocusUnderlineRippleOpacity = (double)v, nameof(LineTypeFocusUnderlineRippleOpacity));
				});

		public double LineTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region LineTypeHoverUnderlineColor

		/// <summary>
		/// LineType-prefixed hover underline Brush. The callback arguments carry the old value in
		/// e.OldValue, but only e.NewValue is forwarded, so the implementation is not told what the
		/// previous brush was.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeHoverUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeHoverUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeHoverUnderlineColor = (System.Windows.Media.Brush)v, nameof(LineTypeHoverUnderlineColor));
				});

		public System.Windows.Media.Brush LineTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeHoverUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, value);
			}
		}

		#endregion
		#region LineTypeHoverUnderlineOpacity

		/// <summary>
		/// LineType-prefixed hover underline opacity. In a full refresh it is copied after the
		/// Actual values and the BorderType and BoxType inputs.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeHoverUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeHoverUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeHoverUnderlineOpacity = (double)v, nameof(LineTypeHoverUnderlineOpacity));
				});

		public double LineTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region LineTypeHoverUnderlineWidth

		/// <summary>
		/// LineType-prefixed hover underline width. The CLR getter keeps no cached field; each read
		/// is a GetValue lookup.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeHoverUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeHoverUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeHoverUnderlineWidth = (double)v, nameof(LineTypeHoverUnderlineWidth));
				});

		public double LineTypeHoverUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region LineTypeUnderlineColor

		/// <summary>
		/// LineType-prefixed underline Brush that defaults to null. When it is set in a Style, each
		/// control that uses the style forwards it to its own implementation as the style is
		/// applied.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeUnderlineColor = (System.Windows.Media.Brush)v, nameof(LineTypeUnderlineColor));
				});

		public System.Windows.Media.Brush LineTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeUnderlineColorProperty, value);
			}
		}

		#endregion
		#region LineTypeUnderlineOpacity

		/// <summary>
		/// LineType-prefixed underline opacity, NaN by default. A negative number or one above 1 is
		/// stored and forwarded unchanged.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeUnderlineOpacity = (double)v, nameof(LineTypeUnderlineOpacity));
				});

		public double LineTypeUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region LineTypeUnderlineRippleColor

		/// <summary>
		/// LineType-prefixed ripple Brush. Its effect appears in ActualUnderlineRippleColor only
		/// when the implementation reports that name.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeUnderlineRippleColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeUnderlineRippleColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeUnderlineRippleColor = (System.Windows.Media.Brush)v, nameof(LineTypeUnderlineRippleColor));
				});

		public System.Windows.Media.Brush LineTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.LineTypeUnderlineRippleColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, value);
			}
		}

		#endregion
		#region LineTypeUnderlineRippleOpacity

		/// <summary>
		/// LineType-prefixed ripple opacity. During an empty-name refresh its SetCurrentValue line
		/// can run its callback, and that callback's push runs under the guard for this name alone.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeUnderlineRippleOpacity = (double)v, nameof(LineTypeUnderlineRippleOpacity));
				});

		public double LineTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region LineTypeUnderlineRippleWidth

		/// <summary>
		/// LineType-prefixed ripple width with a NaN default; any double is accepted and forwarded.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeUnderlineRippleWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeUnderlineRippleWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeUnderlineRippleWidth = (double)v, nameof(LineTypeUnderlineRippleWidth));
				});

		public double LineTypeUnderlineRippleWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, value);
			}
		}

		#endregion
		#region LineTypeUnderlineWidth

		/// <summary>
		/// Last LineType-prefixed input, an underline width with a NaN default. The SearchType
		/// group that follows repeats the same nineteen names.
		/// </summary>
		public static readonly System.Windows.DependencyProperty LineTypeUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("LineTypeUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.LineTypeUnderlineWidth = (double)v, nameof(LineTypeUnderlineWidth));
				});

		public double LineTypeUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.LineTypeUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.LineTypeUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region SearchTypeBackgroundColor

		/// <summary>
		/// First SearchType-prefixed input, a Brush that is null by default. Every SearchType
		/// property follows the same three steps: a callback push under the guard, SetCurrentValue
		/// when the implementation reports the name, and a PropertyChanged re-raise.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeBackgroundColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeBackgroundColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeBackgroundColor = (System.Windows.Media.Brush)v, nameof(SearchTypeBackgroundColor));
				});

		public System.Windows.Media.Brush SearchTypeBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeBackgroundColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeBackgroundColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeBorderColor

		/// <summary>
		/// SearchType-prefixed border Brush. Setting null after a brush is a change, so null is
		/// forwarded to the implementation.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeBorderColor = (System.Windows.Media.Brush)v, nameof(SearchTypeBorderColor));
				});

		public System.Windows.Media.Brush SearchTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeBorderColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeBorderWidth

		/// <summary>
		/// SearchType-prefixed border width. Example: assigning 1, then NaN, then 1 gives three
		/// callbacks and three writes to Implementation.SearchTypeBorderWidth, since each value
		/// differs from the one before it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeBorderWidth = (double)v, nameof(SearchTypeBorderWidth));
				});

		public double SearchTypeBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeBorderWidthProperty, value);
			}
		}

		#endregion
		#region SearchTypeContentPadding

		/// <summary>
		/// SearchType-prefixed padding, NaN on all sides by default. The XAML value "1,2,3,4" maps
		/// to left 1, top 2, right 3 and bottom 4.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeContentPaddingProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeContentPadding",
				typeof(System.Windows.Thickness),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.Thickness(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeContentPadding = (System.Windows.Thickness)v, nameof(SearchTypeContentPadding));
				});

		public System.Windows.Thickness SearchTypeContentPadding
		{
			get
			{
				return (System.Windows.Thickness)GetValue(XamInputGroup.SearchTypeContentPaddingProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeContentPaddingProperty, value);
			}
		}

		#endregion
		#region SearchTypeCornerRadius

		/// <summary>
		/// SearchType-prefixed CornerRadius, NaN at every corner by default. It is sent as one
		/// struct, so all four corners change together in a single callback.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeCornerRadiusProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeCornerRadius",
				typeof(System.Windows.CornerRadius),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				new System.Windows.CornerRadius(double.NaN, double.NaN, double.NaN, double.NaN),
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeCornerRadius = (System.Windows.CornerRadius)v, nameof(SearchTypeCornerRadius));
				});

		public System.Windows.CornerRadius SearchTypeCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)GetValue(XamInputGroup.SearchTypeCornerRadiusProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeCornerRadiusProperty, value);
			}
		}

		#endregion
		#region SearchTypeFocusBorderColor

		/// <summary>
		/// SearchType-prefixed focus border Brush. DependencyPropertyUtilities.Register receives
		/// this lambda as the change callback; every writable property here uses the same lambda
		/// shape, differing only in the target member and the cast.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeFocusBorderColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeFocusBorderColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeFocusBorderColor = (System.Windows.Media.Brush)v, nameof(SearchTypeFocusBorderColor));
				});

		public System.Windows.Media.Brush SearchTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeFocusBorderColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeFocusBorderColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeFocusBorderWidth

		/// <summary>
		/// SearchType-prefixed focus border width. The setter lambda receives the value as object,
		/// so (double) is an unboxing that would fail on a boxed int; WPF's type check on the
		/// property keeps such a value from being stored in the first place.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeFocusBorderWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeFocusBorderWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeFocusBorderWidth = (double)v, nameof(SearchTypeFocusBorderWidth));
				});

		public double SearchTypeFocusBorderWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeFocusBorderWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, value);
			}
		}

		#endregion
		#region SearchTypeFocusUnderlineColor

		/// <summary>
		/// SearchType-prefixed focus underline Brush, null until set. Its refresh case updates only
		/// this property and leaves the other SearchType properties untouched.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeFocusUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeFocusUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeFocusUnderlineColor = (System.Windows.Media.Brush)v, nameof(SearchTypeFocusUnderlineColor));
				});

		public System.Windows.Media.Brush SearchTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeFocusUnderlineOpacity

		/// <summary>
		/// SearchType-prefixed focus underline opacity. nameof yields
		/// "SearchTypeFocusUnderlineOpacity", which is the exact string the implementation's
		/// notification must carry for the guard to match it.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeFocusUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeFocusUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeFocusUnderlineOpacity = (double)v, nameof(SearchTypeFocusUnderlineOpacity));
				});

		public double SearchTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region SearchTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// SearchType-prefixed focus ripple opacity, NaN until assigned, with no read-only partner
		/// of its own.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeFocusUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeFocusUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeFocusUnderlineRippleOpacity = (double)v, nameof(SearchTypeFocusUnderlineRippleOpacity));
				});

		public double SearchTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region SearchTypeHoverUnderlineColor

		/// <summary>
		/// SearchType-prefixed hover underline Brush. A binding whose converter returns null leaves
		/// the value null, and null is forwarded.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeHoverUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeHoverUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeHoverUnderlineColor = (System.Windows.Media.Brush)v, nameof(SearchTypeHoverUnderlineColor));
				});

		public System.Windows.Media.Brush SearchTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeHoverUnderlineOpacity

		/// <summary>
		/// SearchType-prefixed hover underline opacity. Values pass through unchanged in both
		/// directions, so after a refresh this property holds the implementation's number, which
		/// differs from the one set here if the implementation stored something else.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeHoverUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeHoverUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeHoverUnderlineOpacity = (double)v, nameof(SearchTypeHoverUnderlineOpacity));
				});

		public double SearchTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region SearchTypeHoverUnderlineWidth

		/// <summary>
		/// SearchType-prefixed hover underline width with a NaN default, forwarded to
		/// Implementation.SearchTypeHoverUnderlineWidth.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeHoverUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeHoverUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeHoverUnderlineWidth = (double)v, nameof(SearchTypeHoverUnderlineWidth));
				});

		public double SearchTypeHoverUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region SearchTypeUnderlineColor

		/// <summary>
		/// SearchType-prefixed underline Brush, null until set. Both switches in
		/// OnImplementation_PropertyChanged have a case for it, so changes on the implementation
		/// side are stored and re-announced.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeUnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeUnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeUnderlineColor = (System.Windows.Media.Brush)v, nameof(SearchTypeUnderlineColor));
				});

		public System.Windows.Media.Brush SearchTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeUnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeUnderlineColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeUnderlineOpacity

		/// <summary>
		/// SearchType-prefixed underline opacity. A value set while it is bound in OneWay mode
		/// replaces that binding, but a SetCurrentValue from the implementation does not.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeUnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeUnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeUnderlineOpacity = (double)v, nameof(SearchTypeUnderlineOpacity));
				});

		public double SearchTypeUnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeUnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region SearchTypeUnderlineRippleColor

		/// <summary>
		/// SearchType-prefixed ripple Brush that defaults to null and is forwarded as the exact
		/// object assigned.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeUnderlineRippleColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeUnderlineRippleColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeUnderlineRippleColor = (System.Windows.Media.Brush)v, nameof(SearchTypeUnderlineRippleColor));
				});

		public System.Windows.Media.Brush SearchTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, value);
			}
		}

		#endregion
		#region SearchTypeUnderlineRippleOpacity

		/// <summary>
		/// SearchType-prefixed ripple opacity, NaN until set, with no clamping on the way in or the
		/// way back.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeUnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeUnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeUnderlineRippleOpacity = (double)v, nameof(SearchTypeUnderlineRippleOpacity));
				});

		public double SearchTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region SearchTypeUnderlineRippleWidth

		/// <summary>
		/// SearchType-prefixed ripple width. Like every double input here, it starts as NaN and
		/// becomes a number only when it is assigned or when the implementation reports a value.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeUnderlineRippleWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeUnderlineRippleWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeUnderlineRippleWidth = (double)v, nameof(SearchTypeUnderlineRippleWidth));
				});

		public double SearchTypeUnderlineRippleWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, value);
			}
		}

		#endregion
		#region SearchTypeUnderlineWidth

		/// <summary>
		/// Last of the prefixed inputs, the SearchType underline width, NaN by default.
		/// </summary>
		public static readonly System.Windows.DependencyProperty SearchTypeUnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("SearchTypeUnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.SearchTypeUnderlineWidth = (double)v, nameof(SearchTypeUnderlineWidth));
				});

		public double SearchTypeUnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.SearchTypeUnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.SearchTypeUnderlineWidthProperty, value);
			}
		}

		#endregion
		#region UnderlineColor

		/// <summary>
		/// Unprefixed underline Brush with a null default. ActualUnderlineColor is the mirrored
		/// result, and its default is a theme brush instead of null.
		/// </summary>
		public static readonly System.Windows.DependencyProperty UnderlineColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("UnderlineColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.UnderlineColor = (System.Windows.Media.Brush)v, nameof(UnderlineColor));
				});

		public System.Windows.Media.Brush UnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.UnderlineColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.UnderlineColorProperty, value);
			}
		}

		#endregion
		#region UnderlineOpacity

		/// <summary>
		/// Unprefixed underline opacity. It is distinct from the also-writable
		/// ActualUnderlineOpacity: this one goes to Implementation.UnderlineOpacity, that one to
		/// Implementation.ActualUnderlineOpacity.
		/// </summary>
		public static readonly System.Windows.DependencyProperty UnderlineOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("UnderlineOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.UnderlineOpacity = (double)v, nameof(UnderlineOpacity));
				});

		public double UnderlineOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.UnderlineOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.UnderlineOpacityProperty, value);
			}
		}

		#endregion
		#region UnderlineRippleColor

		/// <summary>
		/// Unprefixed ripple Brush, null until set, forwarded to
		/// Implementation.UnderlineRippleColor and mirrored back by its refresh case.
		/// </summary>
		public static readonly System.Windows.DependencyProperty UnderlineRippleColorProperty =
			Infragistics.DependencyPropertyUtilities.Register("UnderlineRippleColor",
				typeof(System.Windows.Media.Brush),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				null,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.UnderlineRippleColor = (System.Windows.Media.Brush)v, nameof(UnderlineRippleColor));
				});

		public System.Windows.Media.Brush UnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)GetValue(XamInputGroup.UnderlineRippleColorProperty);
			}
			set
			{
				SetValue(XamInputGroup.UnderlineRippleColorProperty, value);
			}
		}

		#endregion
		#region UnderlineRippleOpacity

		/// <summary>
		/// Unprefixed ripple opacity with a NaN default. A full refresh writes it only near the end
		/// of the block, after all the prefixed groups.
		/// </summary>
		public static readonly System.Windows.DependencyProperty UnderlineRippleOpacityProperty =
			Infragistics.DependencyPropertyUtilities.Register("UnderlineRippleOpacity",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.UnderlineRippleOpacity = (double)v, nameof(UnderlineRippleOpacity));
				});

		public double UnderlineRippleOpacity
		{
			get
			{
				return (double)GetValue(XamInputGroup.UnderlineRippleOpacityProperty);
			}
			set
			{
				SetValue(XamInputGroup.UnderlineRippleOpacityProperty, value);
			}
		}

		#endregion
		#region UnderlineRippleWidth

		/// <summary>
		/// Unprefixed ripple width, NaN by default; its mirrored result is
		/// ActualUnderlineRippleWidth.
		/// </summary>
		public static readonly System.Windows.DependencyProperty UnderlineRippleWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("UnderlineRippleWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.UnderlineRippleWidth = (double)v, nameof(UnderlineRippleWidth));
				});

		public double UnderlineRippleWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.UnderlineRippleWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.UnderlineRippleWidthProperty, value);
			}
		}

		#endregion
		#region UnderlineWidth

		/// <summary>
		/// Last writable input. Its case closes both switches in OnImplementation_PropertyChanged,
		/// and its line is the last one in the full refresh.
		/// </summary>
		public static readonly System.Windows.DependencyProperty UnderlineWidthProperty =
			Infragistics.DependencyPropertyUtilities.Register("UnderlineWidth",
				typeof(double),
				typeof(Infragistics.Controls.Inputs.XamInputGroup),
				double.NaN,
				(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
				{ 
                    XamInputGroup.SetInnerProperty((XamInputGroup)d, e.NewValue, (c, v) => c.Implementation.UnderlineWidth = (double)v, nameof(UnderlineWidth));
				});

		public double UnderlineWidth
		{
			get
			{
				return (double)GetValue(XamInputGroup.UnderlineWidthProperty);
			}
			set
			{
				SetValue(XamInputGroup.UnderlineWidthProperty, value);
			}
		}

		#endregion
		#region ExportSerializedVisualModel()

		/// <summary>
		/// Delegates to the implementation; this control adds nothing to the returned string.
		/// </summary>
		public string ExportSerializedVisualModel()
		{
			return this.Implementation.ExportSerializedVisualModel();
		}

		#endregion
		#region ExportVisualModel()

		/// <summary>
		/// Returns the implementation's export object exactly as received.
		/// </summary>
		public Infragistics.Controls.Inputs.ExportData.InputGroupVisualModelExport ExportVisualModel()
		{
			return this.Implementation.ExportVisualModel();
		}

		#endregion
		#region OnAttachedToUI()

		/// <summary>
		/// Public forwarding of the attach call. The Loaded handler makes the same call, so calling
		/// this on a control that is already loaded calls the implementation's OnAttachedToUI a
		/// second time.
		/// </summary>
		public void OnAttachedToUI()
		{
			this.Implementation.OnAttachedToUI();
		}

		#endregion
		#region OnCreateImplementation()

		/// <summary>
		/// Finishes control setup once the implementation is linked: it sets the style key, hooks
		/// the lifetime events, and creates and hands over the content grid.
		/// </summary>
		private void OnCreateImplementation()
		{
			// Setting DefaultStyleKey to this type makes WPF look up the default style, and with
			// it the template that supplies PART_CONTENT, under the XamInputGroup type key.
			this.DefaultStyleKey = typeof(XamInputGroup);

			this.SizeChanged += XamInputGroup_SizeChanged;
			// Loaded and Unloaded drive the implementation's attach and detach calls. WPF can
			// raise them more than once in a control's life, for example when the control moves
			// between parents, so those calls can repeat.
			this.Loaded += XamInputGroup_Loaded;
			this.Unloaded += XamInputGroup_Unloaded;

			// The grid is created once per control and given to the implementation before any
			// template exists; OnApplyTemplate later puts this same grid into the visual tree.
			_contentGrid = new Grid();
			_implementation.ProvideContainer(_contentGrid);
		}

		#endregion
		#region OnDetachedFromUI()

		/// <summary>
		/// Forwards the detach call; the Unloaded handler makes the same call.
		/// </summary>
		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}

		#endregion
		#region OnImplementation_PropertyChangedImpl()

		/// <summary>
		/// Entry point for every notification from the implementation. A match with the name being
		/// pushed means the implementation is reporting the value this control just gave it, so the
		/// notification is dropped and this control's PropertyChanged is not raised for it. When
		/// _innerPropertyBeingSet is null, no push is active and every notification passes.
		/// </summary>
		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Example: while SetInnerProperty pushes "IsExpanded", a notification named
			// "IsExpanded" returns here, but an "ActualIsExpanded" one raised in the same call
			// does not match and is mirrored. An empty name also passes, because "" differs from
			// "IsExpanded".
			if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
			{
				return;
			}

			OnImplementation_PropertyChanged(e.PropertyName);
		}

		#endregion
		#region OnImplementation_PropertyChanged()

		/// <summary>
		/// Copies the implementation's state into this control's dependency properties, then
		/// informs this object's own PropertyChanged listeners. A null or empty name copies every
		/// mirrored property; any other name updates only that one. It is virtual, so an override
		/// that does not call the base method stops all mirroring.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// Null and empty are treated alike, matching the INotifyPropertyChanged convention
			// that either one means every property changed.
			if (String.IsNullOrEmpty(propertyName))
			{
				// Read-only mirrors are written with SetValue on their private keys, because a
				// read-only property cannot be set through its public identifier.
				SetValue(ActualBackgroundColorPropertyKey, Implementation.ActualBackgroundColor);
				SetValue(ActualBorderColorPropertyKey, Implementation.ActualBorderColor);
				SetValue(ActualBorderWidthPropertyKey, Implementation.ActualBorderWidth);
				SetValue(ActualContentPaddingPropertyKey, Implementation.ActualContentPadding);
				SetValue(ActualCornerRadiusPropertyKey, Implementation.ActualCornerRadius);
				SetValue(ActualDensityPropertyKey, Implementation.ActualDensity);
				SetValue(ActualFocusBorderColorPropertyKey, Implementation.ActualFocusBorderColor);
				SetValue(ActualFocusBorderWidthPropertyKey, Implementation.ActualFocusBorderWidth);
				SetValue(ActualFocusUnderlineColorPropertyKey, Implementation.ActualFocusUnderlineColor);
				SetValue(ActualFocusUnderlineOpacityPropertyKey, Implementation.ActualFocusUnderlineOpacity);
				SetValue(ActualFocusUnderlineRippleOpacityPropertyKey, Implementation.ActualFocusUnderlineRippleOpacity);
				SetValue(ActualHoverUnderlineColorPropertyKey, Implementation.ActualHoverUnderlineColor);
				SetValue(ActualHoverUnderlineOpacityPropertyKey, Implementation.ActualHoverUnderlineOpacity);
				SetValue(ActualHoverUnderlineWidthPropertyKey, Implementation.ActualHoverUnderlineWidth);
				SetValue(ActualIsExpandedPropertyKey, Implementation.ActualIsExpanded);
				SetValue(ActualUnderlineColorPropertyKey, Implementation.ActualUnderlineColor);
				// ActualUnderlineOpacity is the one Actual value registered as writable, so it is
				// updated with SetCurrentValue like the inputs below. That keeps any binding on it
				// and runs its callback when the number changes.
				SetCurrentValue(XamInputGroup.ActualUnderlineOpacityProperty, Implementation.ActualUnderlineOpacity);
				SetValue(ActualUnderlineRippleColorPropertyKey, Implementation.ActualUnderlineRippleColor);
				SetValue(ActualUnderlineRippleOpacityPropertyKey, Implementation.ActualUnderlineRippleOpacity);
				SetValue(ActualUnderlineRippleWidthPropertyKey, Implementation.ActualUnderlineRippleWidth);
				SetValue(ActualUnderlineWidthPropertyKey, Implementation.ActualUnderlineWidth);
				// Writable inputs use SetCurrentValue: the effective value becomes the
				// implementation's value, while the property's value source, such as a binding, a
				// style or a local value, is kept. Each write that changes a value also runs that
				// property's callback, which pushes the same value back into the implementation
				// under the guard.
				SetCurrentValue(XamInputGroup.BackgroundColorProperty, Implementation.BackgroundColor);
				SetCurrentValue(XamInputGroup.BaseThemeProperty, Implementation.BaseTheme);
				SetCurrentValue(XamInputGroup.BorderColorProperty, Implementation.BorderColor);
				SetCurrentValue(XamInputGroup.BorderTypeBackgroundColorProperty, Implementation.BorderTypeBackgroundColor);
				SetCurrentValue(XamInputGroup.BorderTypeBorderColorProperty, Implementation.BorderTypeBorderColor);
				SetCurrentValue(XamInputGroup.BorderTypeBorderWidthProperty, Implementation.BorderTypeBorderWidth);
				SetCurrentValue(XamInputGroup.BorderTypeContentPaddingProperty, Implementation.BorderTypeContentPadding);
				SetCurrentValue(XamInputGroup.BorderTypeCornerRadiusProperty, Implementation.BorderTypeCornerRadius);
				SetCurrentValue(XamInputGroup.BorderTypeFocusBorderColorProperty, Implementation.BorderTypeFocusBorderColor);
				SetCurrentValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, Implementation.BorderTypeFocusBorderWidth);
				SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, Implementation.BorderTypeFocusUnderlineColor);
				SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, Implementation.BorderTypeFocusUnderlineOpacity);
				SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, Implementation.BorderTypeFocusUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, Implementation.BorderTypeHoverUnderlineColor);
				SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, Implementation.BorderTypeHoverUnderlineOpacity);
				SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, Implementation.BorderTypeHoverUnderlineWidth);
				SetCurrentValue(XamInputGroup.BorderTypeUnderlineColorProperty, Implementation.BorderTypeUnderlineColor);
				SetCurrentValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, Implementation.BorderTypeUnderlineOpacity);
				SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, Implementation.BorderTypeUnderlineRippleColor);
				SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, Implementation.BorderTypeUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, Implementation.BorderTypeUnderlineRippleWidth);
				SetCurrentValue(XamInputGroup.BorderTypeUnderlineWidthProperty, Implementation.BorderTypeUnderlineWidth);
				SetCurrentValue(XamInputGroup.BorderWidthProperty, Implementation.BorderWidth);
				SetCurrentValue(XamInputGroup.BoxTypeBackgroundColorProperty, Implementation.BoxTypeBackgroundColor);
				SetCurrentValue(XamInputGroup.BoxTypeBorderColorProperty, Implementation.BoxTypeBorderColor);
				SetCurrentValue(XamInputGroup.BoxTypeBorderWidthProperty, Implementation.BoxTypeBorderWidth);
				SetCurrentValue(XamInputGroup.BoxTypeContentPaddingProperty, Implementation.BoxTypeContentPadding);
				SetCurrentValue(XamInputGroup.BoxTypeCornerRadiusProperty, Implementation.BoxTypeCornerRadius);
				SetCurrentValue(XamInputGroup.BoxTypeFocusBorderColorProperty, Implementation.BoxTypeFocusBorderColor);
				SetCurrentValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, Implementation.BoxTypeFocusBorderWidth);
				SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, Implementation.BoxTypeFocusUnderlineColor);
				SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, Implementation.BoxTypeFocusUnderlineOpacity);
				SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, Implementation.BoxTypeFocusUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, Implementation.BoxTypeHoverUnderlineColor);
				SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, Implementation.BoxTypeHoverUnderlineOpacity);
				SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, Implementation.BoxTypeHoverUnderlineWidth);
				SetCurrentValue(XamInputGroup.BoxTypeUnderlineColorProperty, Implementation.BoxTypeUnderlineColor);
				SetCurrentValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, Implementation.BoxTypeUnderlineOpacity);
				SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, Implementation.BoxTypeUnderlineRippleColor);
				SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, Implementation.BoxTypeUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, Implementation.BoxTypeUnderlineRippleWidth);
				SetCurrentValue(XamInputGroup.BoxTypeUnderlineWidthProperty, Implementation.BoxTypeUnderlineWidth);
				SetCurrentValue(XamInputGroup.ContentPaddingProperty, Implementation.ContentPadding);
				SetCurrentValue(XamInputGroup.CornerRadiusProperty, Implementation.CornerRadius);
				SetCurrentValue(XamInputGroup.DensityProperty, Implementation.Density);
				// Casts the implementation's enum back to the public enum through its underlying
				// number, the reverse of the cast in the DisplayType callback.
				SetCurrentValue(XamInputGroup.DisplayTypeProperty, (Infragistics.Controls.Inputs.InputGroupDisplayType)Implementation.DisplayType);
				SetCurrentValue(XamInputGroup.FocusBorderColorProperty, Implementation.FocusBorderColor);
				SetCurrentValue(XamInputGroup.FocusBorderWidthProperty, Implementation.FocusBorderWidth);
				SetCurrentValue(XamInputGroup.FocusUnderlineColorProperty, Implementation.FocusUnderlineColor);
				SetCurrentValue(XamInputGroup.FocusUnderlineOpacityProperty, Implementation.FocusUnderlineOpacity);
				SetCurrentValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, Implementation.FocusUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.HoverUnderlineColorProperty, Implementation.HoverUnderlineColor);
				SetCurrentValue(XamInputGroup.HoverUnderlineOpacityProperty, Implementation.HoverUnderlineOpacity);
				SetCurrentValue(XamInputGroup.HoverUnderlineWidthProperty, Implementation.HoverUnderlineWidth);
				// InputHasValue, IsFocused and IsHovered are read-only state flags, so they are
				// written through their keys, like the Actual values.
				SetValue(InputHasValuePropertyKey, Implementation.InputHasValue);
				SetCurrentValue(XamInputGroup.IsDisabledProperty, Implementation.IsDisabled);
				SetCurrentValue(XamInputGroup.IsExpandedProperty, Implementation.IsExpanded);
				SetValue(IsFocusedPropertyKey, Implementation.IsFocused);
				SetValue(IsHoveredPropertyKey, Implementation.IsHovered);
				SetCurrentValue(XamInputGroup.LineTypeBackgroundColorProperty, Implementation.LineTypeBackgroundColor);
				SetCurrentValue(XamInputGroup.LineTypeBorderColorProperty, Implementation.LineTypeBorderColor);
				SetCurrentValue(XamInputGroup.LineTypeBorderWidthProperty, Implementation.LineTypeBorderWidth);
				SetCurrentValue(XamInputGroup.LineTypeContentPaddingProperty, Implementation.LineTypeContentPadding);
				SetCurrentValue(XamInputGroup.LineTypeCornerRadiusProperty, Implementation.LineTypeCornerRadius);
				SetCurrentValue(XamInputGroup.LineTypeFocusBorderColorProperty, Implementation.LineTypeFocusBorderColor);
				SetCurrentValue(XamInputGroup.LineTypeFocusBorderWidthProperty, Implementation.LineTypeFocusBorderWidth);
				SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, Implementation.LineTypeFocusUnderlineColor);
				SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, Implementation.LineTypeFocusUnderlineOpacity);
				SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, Implementation.LineTypeFocusUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, Implementation.LineTypeHoverUnderlineColor);
				SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, Implementation.LineTypeHoverUnderlineOpacity);
				SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, Implementation.LineTypeHoverUnderlineWidth);
				SetCurrentValue(XamInputGroup.LineTypeUnderlineColorProperty, Implementation.LineTypeUnderlineColor);
				SetCurrentValue(XamInputGroup.LineTypeUnderlineOpacityProperty, Implementation.LineTypeUnderlineOpacity);
				SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, Implementation.LineTypeUnderlineRippleColor);
				SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, Implementation.LineTypeUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, Implementation.LineTypeUnderlineRippleWidth);
				SetCurrentValue(XamInputGroup.LineTypeUnderlineWidthProperty, Implementation.LineTypeUnderlineWidth);
				SetCurrentValue(XamInputGroup.SearchTypeBackgroundColorProperty, Implementation.SearchTypeBackgroundColor);
				SetCurrentValue(XamInputGroup.SearchTypeBorderColorProperty, Implementation.SearchTypeBorderColor);
				SetCurrentValue(XamInputGroup.SearchTypeBorderWidthProperty, Implementation.SearchTypeBorderWidth);
				SetCurrentValue(XamInputGroup.SearchTypeContentPaddingProperty, Implementation.SearchTypeContentPadding);
				SetCurrentValue(XamInputGroup.SearchTypeCornerRadiusProperty, Implementation.SearchTypeCornerRadius);
				SetCurrentValue(XamInputGroup.SearchTypeFocusBorderColorProperty, Implementation.SearchTypeFocusBorderColor);
				SetCurrentValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, Implementation.SearchTypeFocusBorderWidth);
				SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, Implementation.SearchTypeFocusUnderlineColor);
				SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, Implementation.SearchTypeFocusUnderlineOpacity);
				SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, Implementation.SearchTypeFocusUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, Implementation.SearchTypeHoverUnderlineColor);
				SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, Implementation.SearchTypeHoverUnderlineOpacity);
				SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, Implementation.SearchTypeHoverUnderlineWidth);
				SetCurrentValue(XamInputGroup.SearchTypeUnderlineColorProperty, Implementation.SearchTypeUnderlineColor);
				SetCurrentValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, Implementation.SearchTypeUnderlineOpacity);
				SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, Implementation.SearchTypeUnderlineRippleColor);
				SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, Implementation.SearchTypeUnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, Implementation.SearchTypeUnderlineRippleWidth);
				SetCurrentValue(XamInputGroup.SearchTypeUnderlineWidthProperty, Implementation.SearchTypeUnderlineWidth);
				SetCurrentValue(XamInputGroup.UnderlineColorProperty, Implementation.UnderlineColor);
				SetCurrentValue(XamInputGroup.UnderlineOpacityProperty, Implementation.UnderlineOpacity);
				SetCurrentValue(XamInputGroup.UnderlineRippleColorProperty, Implementation.UnderlineRippleColor);
				SetCurrentValue(XamInputGroup.UnderlineRippleOpacityProperty, Implementation.UnderlineRippleOpacity);
				SetCurrentValue(XamInputGroup.UnderlineRippleWidthProperty, Implementation.UnderlineRippleWidth);
				SetCurrentValue(XamInputGroup.UnderlineWidthProperty, Implementation.UnderlineWidth);
			}
			else
			{ 
				// Single-name path. Each case copies exactly one value, using the same write
				// method as the full refresh. A name with no case here, such as Inputs, changes no
				// property.
				switch (propertyName)
				{
				case nameof(ActualBackgroundColor):
					SetValue(XamInputGroup.ActualBackgroundColorPropertyKey, Implementation.ActualBackgroundColor);
					break;
				case nameof(ActualBorderColor):
					SetValue(XamInputGroup.ActualBorderColorPropertyKey, Implementation.ActualBorderColor);
					break;
				case nameof(ActualBorderWidth):
					SetValue(XamInputGroup.ActualBorderWidthPropertyKey, Implementation.ActualBorderWidth);
					break;
				case nameof(ActualContentPadding):
					SetValue(XamInputGroup.ActualContentPaddingPropertyKey, Implementation.ActualContentPadding);
					break;
				case nameof(ActualCornerRadius):
					SetValue(XamInputGroup.ActualCornerRadiusPropertyKey, Implementation.ActualCornerRadius);
					break;
				case nameof(ActualDensity):
					SetValue(XamInputGroup.ActualDensityPropertyKey, Implementation.ActualDensity);
					break;
				case nameof(ActualFocusBorderColor):
					SetValue(XamInputGroup.ActualFocusBorderColorPropertyKey, Implementation.ActualFocusBorderColor);
					break;
				case nameof(ActualFocusBorderWidth):
					SetValue(XamInputGroup.ActualFocusBorderWidthPropertyKey, Implementation.ActualFocusBorderWidth);
					break;
				case nameof(ActualFocusUnderlineColor):
					SetValue(XamInputGroup.ActualFocusUnderlineColorPropertyKey, Implementation.ActualFocusUnderlineColor);
					break;
				case nameof(ActualFocusUnderlineOpacity):
					SetValue(XamInputGroup.ActualFocusUnderlineOpacityPropertyKey, Implementation.ActualFocusUnderlineOpacity);
					break;
				case nameof(ActualFocusUnderlineRippleOpacity):
					SetValue(XamInputGroup.ActualFocusUnderlineRippleOpacityPropertyKey, Implementation.ActualFocusUnderlineRippleOpacity);
					break;
				case nameof(ActualHoverUnderlineColor):
					SetValue(XamInputGroup.ActualHoverUnderlineColorPropertyKey, Implementation.ActualHoverUnderlineColor);
					break;
				case nameof(ActualHoverUnderlineOpacity):
					SetValue(XamInputGroup.ActualHoverUnderlineOpacityPropertyKey, Implementation.ActualHoverUnderlineOpacity);
					break;
				case nameof(ActualHoverUnderlineWidth):
					SetValue(XamInputGroup.ActualHoverUnderlineWidthPropertyKey, Implementation.ActualHoverUnderlineWidth);
					break;
				case nameof(ActualIsExpanded):
					SetValue(XamInputGroup.ActualIsExpandedPropertyKey, Implementation.ActualIsExpanded);
					break;
				case nameof(ActualUnderlineColor):
					SetValue(XamInputGroup.ActualUnderlineColorPropertyKey, Implementation.ActualUnderlineColor);
					break;
				case nameof(ActualUnderlineOpacity):
					// Uses SetCurrentValue rather than a key, matching the writable registration
					// of ActualUnderlineOpacity.
					SetCurrentValue(XamInputGroup.ActualUnderlineOpacityProperty, Implementation.ActualUnderlineOpacity);
					break;
				case nameof(ActualUnderlineRippleColor):
					SetValue(XamInputGroup.ActualUnderlineRippleColorPropertyKey, Implementation.ActualUnderlineRippleColor);
					break;
				case nameof(ActualUnderlineRippleOpacity):
					SetValue(XamInputGroup.ActualUnderlineRippleOpacityPropertyKey, Implementation.ActualUnderlineRippleOpacity);
					break;
				case nameof(ActualUnderlineRippleWidth):
					SetValue(XamInputGroup.ActualUnderlineRippleWidthPropertyKey, Implementation.ActualUnderlineRippleWidth);
					break;
				case nameof(ActualUnderlineWidth):
					SetValue(XamInputGroup.ActualUnderlineWidthPropertyKey, Implementation.ActualUnderlineWidth);
					break;
				case nameof(BackgroundColor):
					SetCurrentValue(XamInputGroup.BackgroundColorProperty, Implementation.BackgroundColor);
					break;
				case nameof(BaseTheme):
					SetCurrentValue(XamInputGroup.BaseThemeProperty, Implementation.BaseTheme);
					break;
				case nameof(BorderColor):
					SetCurrentValue(XamInputGroup.BorderColorProperty, Implementation.BorderColor);
					break;
				case nameof(BorderTypeBackgroundColor):
					SetCurrentValue(XamInputGroup.BorderTypeBackgroundColorProperty, Implementation.BorderTypeBackgroundColor);
					break;
				case nameof(BorderTypeBorderColor):
					SetCurrentValue(XamInputGroup.BorderTypeBorderColorProperty, Implementation.BorderTypeBorderColor);
					break;
				case nameof(BorderTypeBorderWidth):
					SetCurrentValue(XamInputGroup.BorderTypeBorderWidthProperty, Implementation.BorderTypeBorderWidth);
					break;
				case nameof(BorderTypeContentPadding):
					SetCurrentValue(XamInputGroup.BorderTypeContentPaddingProperty, Implementation.BorderTypeContentPadding);
					break;
				case nameof(BorderTypeCornerRadius):
					SetCurrentValue(XamInputGroup.BorderTypeCornerRadiusProperty, Implementation.BorderTypeCornerRadius);
					break;
				case nameof(BorderTypeFocusBorderColor):
					SetCurrentValue(XamInputGroup.BorderTypeFocusBorderColorProperty, Implementation.BorderTypeFocusBorderColor);
					break;
				case nameof(BorderTypeFocusBorderWidth):
					SetCurrentValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, Implementation.BorderTypeFocusBorderWidth);
					break;
				case nameof(BorderTypeFocusUnderlineColor):
					SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, Implementation.BorderTypeFocusUnderlineColor);
					break;
				case nameof(BorderTypeFocusUnderlineOpacity):
					SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, Implementation.BorderTypeFocusUnderlineOpacity);
					break;
				case nameof(BorderTypeFocusUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, Implementation.BorderTypeFocusUnderlineRippleOpacity);
					break;
				case nameof(BorderTypeHoverUnderlineColor):
					SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, Implementation.BorderTypeHoverUnderlineColor);
					break;
				case nameof(BorderTypeHoverUnderlineOpacity):
					SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, Implementation.BorderTypeHoverUnderlineOpacity);
					break;
				case nameof(BorderTypeHoverUnderlineWidth):
					SetCurrentValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, Implementation.BorderTypeHoverUnderlineWidth);
					break;
				case nameof(BorderTypeUnderlineColor):
					SetCurrentValue(XamInputGroup.BorderTypeUnderlineColorProperty, Implementation.BorderTypeUnderlineColor);
					break;
				case nameof(BorderTypeUnderlineOpacity):
					SetCurrentValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, Implementation.BorderTypeUnderlineOpacity);
					break;
				case nameof(BorderTypeUnderlineRippleColor):
					SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, Implementation.BorderTypeUnderlineRippleColor);
					break;
				case nameof(BorderTypeUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, Implementation.BorderTypeUnderlineRippleOpacity);
					break;
				case nameof(BorderTypeUnderlineRippleWidth):
					SetCurrentValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, Implementation.BorderTypeUnderlineRippleWidth);
					break;
				case nameof(BorderTypeUnderlineWidth):
					SetCurrentValue(XamInputGroup.BorderTypeUnderlineWidthProperty, Implementation.BorderTypeUnderlineWidth);
					break;
				case nameof(BorderWidth):
					SetCurrentValue(XamInputGroup.BorderWidthProperty, Implementation.BorderWidth);
					break;
				case nameof(BoxTypeBackgroundColor):
					SetCurrentValue(XamInputGroup.BoxTypeBackgroundColorProperty, Implementation.BoxTypeBackgroundColor);
					break;
				case nameof(BoxTypeBorderColor):
					SetCurrentValue(XamInputGroup.BoxTypeBorderColorProperty, Implementation.BoxTypeBorderColor);
					break;
				case nameof(BoxTypeBorderWidth):
					SetCurrentValue(XamInputGroup.BoxTypeBorderWidthProperty, Implementation.BoxTypeBorderWidth);
					break;
				case nameof(BoxTypeContentPadding):
					SetCurrentValue(XamInputGroup.BoxTypeContentPaddingProperty, Implementation.BoxTypeContentPadding);
					break;
				case nameof(BoxTypeCornerRadius):
					SetCurrentValue(XamInputGroup.BoxTypeCornerRadiusProperty, Implementation.BoxTypeCornerRadius);
					break;
				case nameof(BoxTypeFocusBorderColor):
					SetCurrentValue(XamInputGroup.BoxTypeFocusBorderColorProperty, Implementation.BoxTypeFocusBorderColor);
					break;
				case nameof(BoxTypeFocusBorderWidth):
					SetCurrentValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, Implementation.BoxTypeFocusBorderWidth);
					break;
				case nameof(BoxTypeFocusUnderlineColor):
					SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, Implementation.BoxTypeFocusUnderlineColor);
					break;
				case nameof(BoxTypeFocusUnderlineOpacity):
					SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, Implementation.BoxTypeFocusUnderlineOpacity);
					break;
				case nameof(BoxTypeFocusUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, Implementation.BoxTypeFocusUnderlineRippleOpacity);
					break;
				case nameof(BoxTypeHoverUnderlineColor):
					SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, Implementation.BoxTypeHoverUnderlineColor);
					break;
				case nameof(BoxTypeHoverUnderlineOpacity):
					SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, Implementation.BoxTypeHoverUnderlineOpacity);
					break;
				case nameof(BoxTypeHoverUnderlineWidth):
					SetCurrentValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, Implementation.BoxTypeHoverUnderlineWidth);
					break;
				case nameof(BoxTypeUnderlineColor):
					SetCurrentValue(XamInputGroup.BoxTypeUnderlineColorProperty, Implementation.BoxTypeUnderlineColor);
					break;
				case nameof(BoxTypeUnderlineOpacity):
					SetCurrentValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, Implementation.BoxTypeUnderlineOpacity);
					break;
				case nameof(BoxTypeUnderlineRippleColor):
					SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, Implementation.BoxTypeUnderlineRippleColor);
					break;
				case nameof(BoxTypeUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, Implementation.BoxTypeUnderlineRippleOpacity);
					break;
				case nameof(BoxTypeUnderlineRippleWidth):
					SetCurrentValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, Implementation.BoxTypeUnderlineRippleWidth);
					break;
				case nameof(BoxTypeUnderlineWidth):
					SetCurrentValue(XamInputGroup.BoxTypeUnderlineWidthProperty, Implementation.BoxTypeUnderlineWidth);
					break;
				case nameof(ContentPadding):
					SetCurrentValue(XamInputGroup.ContentPaddingProperty, Implementation.ContentPadding);
					break;
				case nameof(CornerRadius):
					SetCurrentValue(XamInputGroup.CornerRadiusProperty, Implementation.CornerRadius);
					break;
				case nameof(Density):
					SetCurrentValue(XamInputGroup.DensityProperty, Implementation.Density);
					break;
				case nameof(DisplayType):
					SetCurrentValue(XamInputGroup.DisplayTypeProperty, (Infragistics.Controls.Inputs.InputGroupDisplayType)Implementation.DisplayType);
					break;
				case nameof(FocusBorderColor):
					SetCurrentValue(XamInputGroup.FocusBorderColorProperty, Implementation.FocusBorderColor);
					break;
				case nameof(FocusBorderWidth):
					SetCurrentValue(XamInputGroup.FocusBorderWidthProperty, Implementation.FocusBorderWidth);
					break;
				case nameof(FocusUnderlineColor):
					SetCurrentValue(XamInputGroup.FocusUnderlineColorProperty, Implementation.FocusUnderlineColor);
					break;
				case nameof(FocusUnderlineOpacity):
					SetCurrentValue(XamInputGroup.FocusUnderlineOpacityProperty, Implementation.FocusUnderlineOpacity);
					break;
				case nameof(FocusUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, Implementation.FocusUnderlineRippleOpacity);
					break;
				case nameof(HoverUnderlineColor):
					SetCurrentValue(XamInputGroup.HoverUnderlineColorProperty, Implementation.HoverUnderlineColor);
					break;
				case nameof(HoverUnderlineOpacity):
					SetCurrentValue(XamInputGroup.HoverUnderlineOpacityProperty, Implementation.HoverUnderlineOpacity);
					break;
				case nameof(HoverUnderlineWidth):
					SetCurrentValue(XamInputGroup.HoverUnderlineWidthProperty, Implementation.HoverUnderlineWidth);
					break;
				case nameof(InputHasValue):
					SetValue(InputHasValuePropertyKey, Implementation.InputHasValue);
					break;
				case nameof(IsDisabled):
					SetCurrentValue(XamInputGroup.IsDisabledProperty, Implementation.IsDisabled);
					break;
				case nameof(IsExpanded):
					SetCurrentValue(XamInputGroup.IsExpandedProperty, Implementation.IsExpanded);
					break;
				case nameof(IsFocused):
					SetValue(IsFocusedPropertyKey, Implementation.IsFocused);
					break;
				case nameof(IsHovered):
					SetValue(IsHoveredPropertyKey, Implementation.IsHovered);
					break;
				case nameof(LineTypeBackgroundColor):
					SetCurrentValue(XamInputGroup.LineTypeBackgroundColorProperty, Implementation.LineTypeBackgroundColor);
					break;
				case nameof(LineTypeBorderColor):
					SetCurrentValue(XamInputGroup.LineTypeBorderColorProperty, Implementation.LineTypeBorderColor);
					break;
				case nameof(LineTypeBorderWidth):
					SetCurrentValue(XamInputGroup.LineTypeBorderWidthProperty, Implementation.LineTypeBorderWidth);
					break;
				case nameof(LineTypeContentPadding):
					SetCurrentValue(XamInputGroup.LineTypeContentPaddingProperty, Implementation.LineTypeContentPadding);
					break;
				case nameof(LineTypeCornerRadius):
					SetCurrentValue(XamInputGroup.LineTypeCornerRadiusProperty, Implementation.LineTypeCornerRadius);
					break;
				case nameof(LineTypeFocusBorderColor):
					SetCurrentValue(XamInputGroup.LineTypeFocusBorderColorProperty, Implementation.LineTypeFocusBorderColor);
					break;
				case nameof(LineTypeFocusBorderWidth):
					SetCurrentValue(XamInputGroup.LineTypeFocusBorderWidthProperty, Implementation.LineTypeFocusBorderWidth);
					break;
				case nameof(LineTypeFocusUnderlineColor):
					SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, Implementation.LineTypeFocusUnderlineColor);
					break;
				case nameof(LineTypeFocusUnderlineOpacity):
					SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, Implementation.LineTypeFocusUnderlineOpacity);
					break;
				case nameof(LineTypeFocusUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, Implementation.LineTypeFocusUnderlineRippleOpacity);
					break;
				case nameof(LineTypeHoverUnderlineColor):
					SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, Implementation.LineTypeHoverUnderlineColor);
					break;
				case nameof(LineTypeHoverUnderlineOpacity):
					SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, Implementation.LineTypeHoverUnderlineOpacity);
					break;
				case nameof(LineTypeHoverUnderlineWidth):
					SetCurrentValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, Implementation.LineTypeHoverUnderlineWidth);
					break;
				case nameof(LineTypeUnderlineColor):
					SetCurrentValue(XamInputGroup.LineTypeUnderlineColorProperty, Implementation.LineTypeUnderlineColor);
					break;
				case nameof(LineTypeUnderlineOpacity):
					SetCurrentValue(XamInputGroup.LineTypeUnderlineOpacityProperty, Implementation.LineTypeUnderlineOpacity);
					break;
				case nameof(LineTypeUnderlineRippleColor):
					SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, Implementation.LineTypeUnderlineRippleColor);
					break;
				case nameof(LineTypeUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, Implementation.LineTypeUnderlineRippleOpacity);
					break;
				case nameof(LineTypeUnderlineRippleWidth):
					SetCurrentValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, Implementation.LineTypeUnderlineRippleWidth);
					break;
				case nameof(LineTypeUnderlineWidth):
					SetCurrentValue(XamInputGroup.LineTypeUnderlineWidthProperty, Implementation.LineTypeUnderlineWidth);
					break;
				case nameof(SearchTypeBackgroundColor):
					SetCurrentValue(XamInputGroup.SearchTypeBackgroundColorProperty, Implementation.SearchTypeBackgroundColor);
					break;
				case nameof(SearchTypeBorderColor):
					SetCurrentValue(XamInputGroup.SearchTypeBorderColorProperty, Implementation.SearchTypeBorderColor);
					break;
				case nameof(SearchTypeBorderWidth):
					SetCurrentValue(XamInputGroup.SearchTypeBorderWidthProperty, Implementation.SearchTypeBorderWidth);
					break;
				case nameof(SearchTypeContentPadding):
					SetCurrentValue(XamInputGroup.SearchTypeContentPaddingProperty, Implementation.SearchTypeContentPadding);
					break;
				case nameof(SearchTypeCornerRadius):
					SetCurrentValue(XamInputGroup.SearchTypeCornerRadiusProperty, Implementation.SearchTypeCornerRadius);
					break;
				case nameof(SearchTypeFocusBorderColor):
					SetCurrentValue(XamInputGroup.SearchTypeFocusBorderColorProperty, Implementation.SearchTypeFocusBorderColor);
					break;
				case nameof(SearchTypeFocusBorderWidth):
					SetCurrentValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, Implementation.SearchTypeFocusBorderWidth);
					break;
				case nameof(SearchTypeFocusUnderlineColor):
					SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, Implementation.SearchTypeFocusUnderlineColor);
					break;
				case nameof(SearchTypeFocusUnderlineOpacity):
					SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, Implementation.SearchTypeFocusUnderlineOpacity);
					break;
				case nameof(SearchTypeFocusUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, Implementation.SearchTypeFocusUnderlineRippleOpacity);
					break;
				case nameof(SearchTypeHoverUnderlineColor):
					SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, Implementation.SearchTypeHoverUnderlineColor);
					break;
				case nameof(SearchTypeHoverUnderlineOpacity):
					SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, Implementation.SearchTypeHoverUnderlineOpacity);
					break;
				case nameof(SearchTypeHoverUnderlineWidth):
					SetCurrentValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, Implementation.SearchTypeHoverUnderlineWidth);
					break;
				case nameof(SearchTypeUnderlineColor):
					SetCurrentValue(XamInputGroup.SearchTypeUnderlineColorProperty, Implementation.SearchTypeUnderlineColor);
					break;
				case nameof(SearchTypeUnderlineOpacity):
					SetCurrentValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, Implementation.SearchTypeUnderlineOpacity);
					break;
				case nameof(SearchTypeUnderlineRippleColor):
					SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, Implementation.SearchTypeUnderlineRippleColor);
					break;
				case nameof(SearchTypeUnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleOpacityProperty, Implementation.SearchTypeUnderlineRippleOpacity);
					break;
				case nameof(SearchTypeUnderlineRippleWidth):
					SetCurrentValue(XamInputGroup.SearchTypeUnderlineRippleWidthProperty, Implementation.SearchTypeUnderlineRippleWidth);
					break;
				case nameof(SearchTypeUnderlineWidth):
					SetCurrentValue(XamInputGroup.SearchTypeUnderlineWidthProperty, Implementation.SearchTypeUnderlineWidth);
					break;
				case nameof(UnderlineColor):
					SetCurrentValue(XamInputGroup.UnderlineColorProperty, Implementation.UnderlineColor);
					break;
				case nameof(UnderlineOpacity):
					SetCurrentValue(XamInputGroup.UnderlineOpacityProperty, Implementation.UnderlineOpacity);
					break;
				case nameof(UnderlineRippleColor):
					SetCurrentValue(XamInputGroup.UnderlineRippleColorProperty, Implementation.UnderlineRippleColor);
					break;
				case nameof(UnderlineRippleOpacity):
					SetCurrentValue(XamInputGroup.UnderlineRippleOpacityProperty, Implementation.UnderlineRippleOpacity);
					break;
				case nameof(UnderlineRippleWidth):
					SetCurrentValue(XamInputGroup.UnderlineRippleWidthProperty, Implementation.UnderlineRippleWidth);
					break;
				case nameof(UnderlineWidth):
					SetCurrentValue(XamInputGroup.UnderlineWidthProperty, Implementation.UnderlineWidth);
					break;
				} 
			} 

			// Second phase. It runs after the dependency properties are updated, so
			// PropertyChanged listeners that read the control see the new values. An empty name is
			// forwarded as an empty name, so listeners also treat it as a change to every
			// property.
			if (String.IsNullOrEmpty(propertyName))
			{
				OnPropertyChanged("");
			}
			else
			{ 
				// Only names listed here are re-raised; any other name the implementation reports
				// is not passed on to this control's listeners.
				switch (propertyName)
				{
				case nameof(ActualBackgroundColor):
				case nameof(ActualBorderColor):
				case nameof(ActualBorderWidth):
				case nameof(ActualContentPadding):
				case nameof(ActualCornerRadius):
				case nameof(ActualDensity):
				case nameof(ActualFocusBorderColor):
				case nameof(ActualFocusBorderWidth):
				case nameof(ActualFocusUnderlineColor):
				case nameof(ActualFocusUnderlineOpacity):
				case nameof(ActualFocusUnderlineRippleOpacity):
				case nameof(ActualHoverUnderlineColor):
				case nameof(ActualHoverUnderlineOpacity):
				case nameof(ActualHoverUnderlineWidth):
				case nameof(ActualIsExpanded):
				case nameof(ActualUnderlineColor):
				case nameof(ActualUnderlineOpacity):
				case nameof(ActualUnderlineRippleColor):
				case nameof(ActualUnderlineRippleOpacity):
				case nameof(ActualUnderlineRippleWidth):
				case nameof(ActualUnderlineWidth):
				case nameof(BackgroundColor):
				case nameof(BaseTheme):
				case nameof(BorderColor):
				case nameof(BorderTypeBackgroundColor):
				case nameof(BorderTypeBorderColor):
				case nameof(BorderTypeBorderWidth):
				case nameof(BorderTypeContentPadding):
				case nameof(BorderTypeCornerRadius):
				case nameof(BorderTypeFocusBorderColor):
				case nameof(BorderTypeFocusBorderWidth):
				case nameof(BorderTypeFocusUnderlineColor):
				case nameof(BorderTypeFocusUnderlineOpacity):
				case nameof(BorderTypeFocusUnderlineRippleOpacity):
				case nameof(BorderTypeHoverUnderlineColor):
				case nameof(BorderTypeHoverUnderlineOpacity):
				case nameof(BorderTypeHoverUnderlineWidth):
				case nameof(BorderTypeUnderlineColor):
				case nameof(BorderTypeUnderlineOpacity):
				case nameof(BorderTypeUnderlineRippleColor):
				case nameof(BorderTypeUnderlineRippleOpacity):
				case nameof(BorderTypeUnderlineRippleWidth):
				case nameof(BorderTypeUnderlineWidth):
				case nameof(BorderWidth):
				case nameof(BoxTypeBackgroundColor):
				case nameof(BoxTypeBorderColor):
				case nameof(BoxTypeBorderWidth):
				case nameof(BoxTypeContentPadding):
				case nameof(BoxTypeCornerRadius):
				case nameof(BoxTypeFocusBorderColor):
				case nameof(BoxTypeFocusBorderWidth):
				case nameof(BoxTypeFocusUnderlineColor):
				case nameof(BoxTypeFocusUnderlineOpacity):
				case nameof(BoxTypeFocusUnderlineRippleOpacity):
				case nameof(BoxTypeHoverUnderlineColor):
				case nameof(BoxTypeHoverUnderlineOpacity):
				case nameof(BoxTypeHoverUnderlineWidth):
				case nameof(BoxTypeUnderlineColor):
				case nameof(BoxTypeUnderlineOpacity):
				case nameof(BoxTypeUnderlineRippleColor):
				case nameof(BoxTypeUnderlineRippleOpacity):
				case nameof(BoxTypeUnderlineRippleWidth):
				case nameof(BoxTypeUnderlineWidth):
				case nameof(ContentPadding):
				case nameof(CornerRadius):
				case nameof(Density):
				case nameof(DisplayType):
				case nameof(FocusBorderColor):
				case nameof(FocusBorderWidth):
				case nameof(FocusUnderlineColor):
				case nameof(FocusUnderlineOpacity):
				case nameof(FocusUnderlineRippleOpacity):
				case nameof(HoverUnderlineColor):
				case nameof(HoverUnderlineOpacity):
				case nameof(HoverUnderlineWidth):
				case nameof(InputHasValue):
				// Inputs has no dependency property to update, so it appears only in this switch.
				// Listeners are told to read it again, and its getter fetches the collection from
				// the implementation each time.
				case nameof(Inputs):
				case nameof(IsDisabled):
				case nameof(IsExpanded):
				case nameof(IsFocused):
				case nameof(IsHovered):
				case nameof(LineTypeBackgroundColor):
				case nameof(LineTypeBorderColor):
				case nameof(LineTypeBorderWidth):
				case nameof(LineTypeContentPadding):
				case nameof(LineTypeCornerRadius):
				case nameof(LineTypeFocusBorderColor):
				case nameof(LineTypeFocusBorderWidth):
				case nameof(LineTypeFocusUnderlineColor):
				case nameof(LineTypeFocusUnderlineOpacity):
				case nameof(LineTypeFocusUnderlineRippleOpacity):
				case nameof(LineTypeHoverUnderlineColor):
				case nameof(LineTypeHoverUnderlineOpacity):
				case nameof(LineTypeHoverUnderlineWidth):
				case nameof(LineTypeUnderlineColor):
				case nameof(LineTypeUnderlineOpacity):
				case nameof(LineTypeUnderlineRippleColor):
				case nameof(LineTypeUnderlineRippleOpacity):
				case nameof(LineTypeUnderlineRippleWidth):
				case nameof(LineTypeUnderlineWidth):
				case nameof(SearchTypeBackgroundColor):
				case nameof(SearchTypeBorderColor):
				case nameof(SearchTypeBorderWidth):
				case nameof(SearchTypeContentPadding):
				case nameof(SearchTypeCornerRadius):
				case nameof(SearchTypeFocusBorderColor):
				case nameof(SearchTypeFocusBorderWidth):
				case nameof(SearchTypeFocusUnderlineColor):
				case nameof(SearchTypeFocusUnderlineOpacity):
				case nameof(SearchTypeFocusUnderlineRippleOpacity):
				case nameof(SearchTypeHoverUnderlineColor):
				case nameof(SearchTypeHoverUnderlineOpacity):
				case nameof(SearchTypeHoverUnderlineWidth):
				case nameof(SearchTypeUnderlineColor):
				case nameof(SearchTypeUnderlineOpacity):
				case nameof(SearchTypeUnderlineRippleColor):
				case nameof(SearchTypeUnderlineRippleOpacity):
				case nameof(SearchTypeUnderlineRippleWidth):
				case nameof(SearchTypeUnderlineWidth):
				case nameof(UnderlineColor):
				case nameof(UnderlineOpacity):
				case nameof(UnderlineRippleColor):
				case nameof(UnderlineRippleOpacity):
				case nameof(UnderlineRippleWidth):
				case nameof(UnderlineWidth):
					// A single call serves every listed name, and the event arguments carry the
					// original name string.
					OnPropertyChanged(propertyName); 
					break;
				} 
			} 
		}

		#endregion
		#region ProvideContainer()

		/// <summary>
		/// Forwards any container object to the implementation. The constructor already passed the
		/// private content grid through this same implementation method; this public entry passes
		/// another object without changing _contentGrid or what OnApplyTemplate displays.
		/// </summary>
		public void ProvideContainer(object container)
		{
			this.Implementation.ProvideContainer(container);
		}

		#endregion
		#region SetInnerProperty()

		/// <summary>
		/// Runs a setter that writes one value into the implementation while marking propertyName
		/// as being set, so the implementation's notification for that same name is ignored.
		/// Example: if pushing "DisplayType" makes the implementation report "BorderWidth", which
		/// in turn pushes BorderWidth, the mark goes from null to "DisplayType", then to
		/// "BorderWidth", then back to "DisplayType", then back to null.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : XamInputGroup
		{
			// Saves the outer mark so a nested push cannot leave the wrong name in place once it
			// returns.
			string innerPropertyBeingSetPrevValue = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				// The setter receives the control and the boxed value; the cast to the target type
				// happens inside the lambda.
				setter(d, newValue);
			}
			finally
			{ 
				// Restores the mark in finally, so it is cleared even when the setter throws;
				// otherwise later notifications for this name would keep being dropped.
				d._innerPropertyBeingSet = innerPropertyBeingSetPrevValue;
			} 
		}

		#endregion
		#region GotFocus
		/// <summary>
		/// Adapter attached to the implementation's GotFocus. It drops the implementation as sender
		/// and re-raises the event with this control as sender.
		/// </summary>
		private void OnGotFocus(object sender, System.EventArgs e)
		{
			this.OnGotFocus(e);
		}
		/// <summary>
		/// This overload takes EventArgs, so it is not an override of the routed OnGotFocus that
		/// Control inherits; derived classes override this one to react to the implementation's
		/// focus event.
		/// </summary>
		protected virtual void OnGotFocus(System.EventArgs e)
		{
			// Copies the delegate to a local before the null check, so a handler removed on
			// another thread between the check and the call cannot produce a call on null.
			System.EventHandler<System.EventArgs> handler = this._gotFocus;

			if (handler != null)
			{
				handler(this, e);
			}
		}
		/// <summary>
		/// Hides the routed GotFocus event inherited from UIElement. Code that holds the control as
		/// XamInputGroup subscribes here and hears the implementation's focus signal; code that
		/// holds it as UIElement or Control subscribes to WPF's routed keyboard focus event
		/// instead.
		/// </summary>
		public event System.EventHandler<System.EventArgs> GotFocus
		{
			add
			{
				// Captures the old list before adding, so the check below can recognise the first
				// subscription. Adding null leaves the list null and subscribes nothing.
				System.EventHandler<System.EventArgs> oldHandler = this._gotFocus;
				this._gotFocus += value;

				// Only the change from no handlers to some handlers attaches OnGotFocus to the
				// implementation, so it is attached at most once however many handlers are added.
				if (this._gotFocus != null && oldHandler == null)
				{ 
					this.Implementation.GotFocus += OnGotFocus;
				}
			}
			remove
			{
				System.EventHandler<System.EventArgs> oldHandler = this._gotFocus;
				this._gotFocus -= value;

				// Only the change from some handlers to none detaches it. Removing a handler that
				// was never added leaves the list unchanged, so nothing is detached.
				if (this._gotFocus == null && oldHandler != null)
				{ 
					this.Implementation.GotFocus -= OnGotFocus;
				}
			}
		}
		#endregion
		#region LostFocus
		/// <summary>
		/// Adapter for the implementation's LostFocus; it re-raises the event with this control as
		/// sender.
		/// </summary>
		private void OnLostFocus(object sender, System.EventArgs e)
		{
			this.OnLostFocus(e);
		}
		/// <summary>
		/// Overload taking EventArgs, separate from the routed OnLostFocus that Control inherits;
		/// the handler is copied to a local before it is checked and invoked.
		/// </summary>
		protected virtual void OnLostFocus(System.EventArgs e)
		{
			System.EventHandler<System.EventArgs> handler = this._lostFocus;

			if (handler != null)
			{
				handler(this, e);
			}
		}
		/// <summary>
		/// Hides UIElement's routed LostFocus in the same way that GotFocus hides its routed
		/// counterpart, so which event a subscriber gets depends on the static type of its
		/// reference.
		/// </summary>
		public event System.EventHandler<System.EventArgs> LostFocus
		{
			add
			{
				System.EventHandler<System.EventArgs> oldHandler = this._lostFocus;
				this._lostFocus += value;

				// Attaches to the implementation only on the first real subscription, mirroring
				// the GotFocus accessor.
				if (this._lostFocus != null && oldHandler == null)
				{ 
					this.Implementation.LostFocus += OnLostFocus;
				}
			}
			remove
			{
				System.EventHandler<System.EventArgs> oldHandler = this._lostFocus;
				this._lostFocus -= value;

				// Detaches from the implementation only when the last handler has gone.
				if (this._lostFocus == null && oldHandler != null)
				{ 
					this.Implementation.LostFocus -= OnLostFocus;
				}
			}
		}
		#endregion
		#region OnPropertyChanged
		/// <summary>
		/// Raises this control's own PropertyChanged event. In this class it is called only from
		/// OnImplementation_PropertyChanged, so a change made through a dependency property appears
		/// here only when the implementation reports it and the guard lets it through.
		/// </summary>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			System.ComponentModel.PropertyChangedEventHandler handler = this._propertyChanged;

			if (handler != null)
			{
				handler(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
		}
		/// <summary>
		/// Backing delegate for PropertyChanged; the explicit accessors below add to it and remove
		/// from it.
		/// </summary>
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		/// <summary>
		/// Implements INotifyPropertyChanged with explicit accessors over _propertyChanged. Unlike
		/// GotFocus and LostFocus, subscribing here does nothing more, because the implementation
		/// subscription is made once in the constructor.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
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
		#endregion

		#region Layout
		/// <summary>
		/// On Unloaded, detaches the implementation from the UI by calling it directly, with the
		/// same effect as the public OnDetachedFromUI.
		/// </summary>
		private void XamInputGroup_Unloaded(object sender, System.Windows.RoutedEventArgs e)
		{
			this.Implementation.OnDetachedFromUI();
		}

		/// <summary>
		/// On Loaded, attaches the implementation to the UI by calling it directly, with the same
		/// effect as the public OnAttachedToUI.
		/// </summary>
		private void XamInputGroup_Loaded(object sender, System.Windows.RoutedEventArgs e)
		{
			this.Implementation.OnAttachedToUI();
		}

		private void XamInputGroup_SizeChanged(object sender, System.Windows.SizeChangedEventArgs e)
		{
		}

		/// <summary>
		/// Runs each time a template is applied, and moves the content grid created at construction
		/// into the new PART_CONTENT. The old host is cleared first, because an element can have
		/// only one logical parent, and assigning the grid to a second host while it is still
		/// attached would throw.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			if (RootContent != null)
				RootContent.Content = null;
			// Requires the template to contain an element named PART_CONTENT that is a
			// ContentControl; the direct cast and the assignment on the next line rely on it.
			RootContent = (ContentControl)GetTemplateChild("PART_CONTENT");
			// Hands the same grid to the new host. The implementation received this grid in
			// OnCreateImplementation, and it becomes visible only from this point on.
			RootContent.Content = _contentGrid;
		}

		/// <summary>
		/// Grid created in OnCreateImplementation and given to the implementation as its container.
		/// It is never replaced, and the same grid is reused across template changes.
		/// </summary>
		private Grid _contentGrid;
		/// <summary>
		/// The current PART_CONTENT host, kept so the next OnApplyTemplate can clear it before
		/// moving the grid; it is null until the first template is applied.
		/// </summary>
		internal System.Windows.Controls.ContentControl RootContent { get; set; }
		#endregion

	}
}

#pragma warning restore 108
