/*
 * Exposes an Input implementation object as a WPF control, mirroring its settings as dependency
 * properties and its notifications as .NET events. Each writable property's change callback hands
 * SetInnerProperty the new value, a lambda that assigns the matching Implementation property, and
 * that property's name. OnImplementation_PropertyChanged runs the other way: it reads
 * Implementation values back by name and stores them with SetCurrentValue for writable properties,
 * or through the private keys for the read-only Actual* and HasValue properties. Each event
 * subscribes to its Implementation event only while it has at least one handler. The constructor
 * gives the implementation a Grid, which OnApplyTemplate later places inside the template's
 * PART_CONTENT.
 */
using System;
using System.Windows;
using System.Windows.Controls;

using Infragistics.Controls.Theming.Implementation;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// Most members delegate to Implementation, which is the base class's _implementation cast to
	/// Input. The dependency properties act as a two-way mirror of that object: values go down
	/// through the change callbacks and come back up through OnImplementation_PropertyChanged.
	/// </summary>
	public class XamInput : XamInputGroupItem
	{
		/// <summary>
		/// Creates its own Input, so a control built from markup always has an implementation
		/// before any property callback can run.
		/// </summary>
		public XamInput()
			: this(new Input())
		{
		}

		/// <summary>
		/// Lets code inside the assembly supply a ready-made Input. The base constructor receives
		/// it first, so Implementation is usable by the time OnCreateImplementation runs.
		/// </summary>
		internal XamInput(Input impl)
			: base(impl)
		{
			
			// This must run after base(impl), because it calls Implementation.ProvideContainer and
			// that reads the implementation stored by the base constructor.
			this.OnCreateImplementation();
		}

		/// <summary>
		/// Read-only mirror of the density the implementation actually uses. Only this private key
		/// can write it, and OnImplementation_PropertyChanged does so. Its starting value, Minimal,
		/// is the same as Density's default.
		/// </summary>
		private static readonly DependencyPropertyKey ActualDensityPropertyKey = Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualDensity",
			typeof(ControlDisplayDensity),
			typeof(XamInput),
			(ControlDisplayDensity)Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal,
			null);

		public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;

		/// <summary>
		/// The private setter is never called within this class; updates go through SetValue with
		/// the key, so outside code can only read the value.
		/// </summary>
		public ControlDisplayDensity ActualDensity
		{
			get
			{
				return (ControlDisplayDensity)this.GetValue(ActualDensityProperty);
			}
			private set
			{
				this.SetValue(ActualDensityPropertyKey, value);
			}
		}

		/// <summary>
		/// Its starting value is Input.DefaultHoverTextColor, while HoverTextColor starts as null.
		/// With no hover color set, this property therefore reports whatever
		/// Implementation.ActualHoverTextColor resolves to, beginning from that default.
		/// </summary>
		private static readonly DependencyPropertyKey ActualHoverTextColorPropertyKey = Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamInput),
			Input.DefaultHoverTextColor,
			null);

		public static readonly DependencyProperty ActualHoverTextColorProperty = ActualHoverTextColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualHoverTextColorProperty);
			}
			private set
			{
				this.SetValue(ActualHoverTextColorPropertyKey, value);
			}
		}

		/// <summary>
		/// Read-only counterpart of TextColor. Both start from Input.DefaultTextColor, and only
		/// OnImplementation_PropertyChanged updates this one.
		/// </summary>
		private static readonly DependencyPropertyKey ActualTextColorPropertyKey = Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamInput),
			Input.DefaultTextColor,
			null);

		public static readonly DependencyProperty ActualTextColorProperty = ActualTextColorPropertyKey.DependencyProperty;

		public System.Windows.Media.Brush ActualTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualTextColorProperty);
			}
			private set
			{
				this.SetValue(ActualTextColorPropertyKey, value);
			}
		}

		/// <summary>
		/// Template for every writable property below: register a default, and in the change
		/// callback cast the sender to XamInput and give SetInnerProperty the new value, a setter
		/// lambda and the implementation-side property name.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty = Infragistics.DependencyPropertyUtilities.Register("BaseTheme",
			typeof(BaseControlTheme),
			typeof(XamInput),
			(BaseControlTheme)Infragistics.Controls.Theming.Implementation.BaseControlTheme.Default,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// The name passed last is the Implementation property the lambda writes. It
				// matches the case labels in OnImplementation_PropertyChanged, so both directions
				// refer to the same property.
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme");
			});

		public BaseControlTheme BaseTheme
		{
			get
			{
				return (BaseControlTheme)this.GetValue(BaseThemeProperty);
			}
			set
			{
				this.SetValue(BaseThemeProperty, value);
			}
		}

		/// <summary>
		/// Writable density; the implementation's resolved value comes back separately through
		/// ActualDensity.
		/// </summary>
		public static readonly DependencyProperty DensityProperty = Infragistics.DependencyPropertyUtilities.Register("Density",
			typeof(ControlDisplayDensity),
			typeof(XamInput),
			(ControlDisplayDensity)Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.Density = (ControlDisplayDensity)v, "Density");
			});

		public ControlDisplayDensity Density
		{
			get
			{
				return (ControlDisplayDensity)this.GetValue(DensityProperty);
			}
			set
			{
				this.SetValue(DensityProperty, value);
			}
		}

		/// <summary>
		/// The four font properties share one Implementation property, TextStyle. None of them has
		/// a field of its own on the implementation.
		/// </summary>
		public static readonly DependencyProperty FontFamilyProperty = Infragistics.DependencyPropertyUtilities.Register("FontFamily",
			typeof(System.Windows.Media.FontFamily),
			typeof(XamInput),
			new System.Windows.Media.FontFamily("Verdana"),
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// Rebuilds TextStyle from its current value and the new family with
				// FontUtil.SetFontFamily. The other arguments are the same size, weight and style
				// literals used as this class's registration defaults. The name reported is
				// "TextStyle", not "FontFamily".
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.TextStyle = Infragistics.FontUtil.SetFontFamily(c.Implementation.TextStyle, (System.Windows.Media.FontFamily)v, 13.0, System.Windows.FontWeights.Normal, System.Windows.FontStyles.Normal), "TextStyle");
			});

		public System.Windows.Media.FontFamily FontFamily
		{
			get
			{
				return (System.Windows.Media.FontFamily)this.GetValue(FontFamilyProperty);
			}
			set
			{
				this.SetValue(FontFamilyProperty, value);
			}
		}

		/// <summary>
		/// Default 13.0 is the same literal passed to FontUtil in every font lambda and read-back
		/// call, so those places must change together.
		/// </summary>
		public static readonly DependencyProperty FontSizeProperty = Infragistics.DependencyPropertyUtilities.Register("FontSize",
			typeof(System.Double),
			typeof(XamInput),
			13.0,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				// Same rebuild as FontFamily, but it changes the size and passes "Verdana" and the
				// Normal weight and style as the other arguments.
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.TextStyle = Infragistics.FontUtil.SetFontSize(c.Implementation.TextStyle, (double)v, "Verdana", System.Windows.FontWeights.Normal, System.Windows.FontStyles.Normal), "TextStyle");
			});

		public double FontSize
		{
			get
			{
				return (double)this.GetValue(FontSizeProperty);
			}
			set
			{
				this.SetValue(FontSizeProperty, value);
			}
		}

		/// <summary>
		/// Font style is folded into TextStyle in the same way, and changes are reported under
		/// "TextStyle".
		/// </summary>
		public static readonly DependencyProperty FontStyleProperty = Infragistics.DependencyPropertyUtilities.Register("FontStyle",
			typeof(System.Windows.FontStyle),
			typeof(XamInput),
			System.Windows.FontStyles.Normal,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.TextStyle = Infragistics.FontUtil.SetFontStyle(c.Implementation.TextStyle, (System.Windows.FontStyle)v, "Verdana", 13.0, System.Windows.FontWeights.Normal), "TextStyle");
			});

		public System.Windows.FontStyle FontStyle
		{
			get
			{
				return (System.Windows.FontStyle)this.GetValue(FontStyleProperty);
			}
			set
			{
				this.SetValue(FontStyleProperty, value);
			}
		}

		/// <summary>
		/// Font weight, also stored only in the implementation's TextStyle.
		/// </summary>
		public static readonly DependencyProperty FontWeightProperty = Infragistics.DependencyPropertyUtilities.Register("FontWeight",
			typeof(System.Windows.FontWeight),
			typeof(XamInput),
			System.Windows.FontWeights.Normal,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.TextStyle = Infragistics.FontUtil.SetFontWeight(c.Implementation.TextStyle, (System.Windows.FontWeight)v, "Verdana", 13.0, System.Windows.FontStyles.Normal), "TextStyle");
			});

		public System.Windows.FontWeight FontWeight
		{
			get
			{
				return (System.Windows.FontWeight)this.GetValue(FontWeightProperty);
			}
			set
			{
				this.SetValue(FontWeightProperty, value);
			}
		}

		/// <summary>
		/// Read-only flag copied from Implementation.HasValue. It starts false and changes only
		/// when the implementation reports "HasValue" or raises a full refresh.
		/// </summary>
		private static readonly DependencyPropertyKey HasValuePropertyKey = Infragistics.DependencyPropertyUtilities.RegisterReadOnly("HasValue",
			typeof(System.Boolean),
			typeof(XamInput),
			false,
			null);

		public static readonly DependencyProperty HasValueProperty = HasValuePropertyKey.DependencyProperty;

		public bool HasValue
		{
			get
			{
				return (bool)this.GetValue(HasValueProperty);
			}
			private set
			{
				this.SetValue(HasValuePropertyKey, value);
			}
		}

		/// <summary>
		/// Defaults to null, unlike TextColor, which defaults to Input.DefaultTextColor. Read
		/// ActualHoverTextColor to get the color that is actually in effect.
		/// </summary>
		public static readonly DependencyProperty HoverTextColorProperty = Infragistics.DependencyPropertyUtilities.Register("HoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamInput),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.HoverTextColor = (System.Windows.Media.Brush)v, "HoverTextColor");
			});

		public System.Windows.Media.Brush HoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(HoverTextColorProperty);
			}
			set
			{
				this.SetValue(HoverTextColorProperty, value);
			}
		}

		/// <summary>
		/// Casts on every access. The cast holds because both constructors pass an Input to the
		/// base.
		/// </summary>
		internal Input Implementation
		{
			get { return (Input)this._implementation; }
		}

		/// <summary>
		/// Boolean passed straight to Implementation.IncludeLiterals; its effect lies with the
		/// implementation.
		/// </summary>
		public static readonly DependencyProperty IncludeLiteralsProperty = Infragistics.DependencyPropertyUtilities.Register("IncludeLiterals",
			typeof(System.Boolean),
			typeof(XamInput),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.IncludeLiterals = (bool)v, "IncludeLiterals");
			});

		public bool IncludeLiterals
		{
			get
			{
				return (bool)this.GetValue(IncludeLiteralsProperty);
			}
			set
			{
				this.SetValue(IncludeLiteralsProperty, value);
			}
		}

		/// <summary>
		/// Typed as a free-form string with default "text". No validation happens on this side
		/// before the value reaches the implementation.
		/// </summary>
		public static readonly DependencyProperty InputTypeProperty = Infragistics.DependencyPropertyUtilities.Register("InputType",
			typeof(System.String),
			typeof(XamInput),
			"text",
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.InputType = (string)v, "InputType");
			});

		public string InputType
		{
			get
			{
				return (string)this.GetValue(InputTypeProperty);
			}
			set
			{
				this.SetValue(InputTypeProperty, value);
			}
		}

		public static readonly DependencyProperty IsDisabledProperty = Infragistics.DependencyPropertyUtilities.Register("IsDisabled",
			typeof(System.Boolean),
			typeof(XamInput),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled");
			});

		public bool IsDisabled
		{
			get
			{
				return (bool)this.GetValue(IsDisabledProperty);
			}
			set
			{
				this.SetValue(IsDisabledProperty, value);
			}
		}
		public static readonly DependencyProperty IsHoverProperty = Infragistics.DependencyPropertyUtilities.Register("IsHover",
			typeof(System.Boolean),
			typeof(XamInput),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.IsHover = (bool)v, "IsHover");
			});

		public bool IsHover
		{
			get
			{
				return (bool)this.GetValue(IsHoverProperty);
			}
			set
			{
				this.SetValue(IsHoverProperty, value);
			}
		}

		public static readonly DependencyProperty IsReadOnlyProperty = Infragistics.DependencyPropertyUtilities.Register("IsReadOnly",
			typeof(System.Boolean),
			typeof(XamInput),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.IsReadOnly = (bool)v, "IsReadOnly");
			});

		public bool IsReadOnly
		{
			get
			{
				return (bool)this.GetValue(IsReadOnlyProperty);
			}
			set
			{
				this.SetValue(IsReadOnlyProperty, value);
			}
		}

		/// <summary>
		/// Null by default, and the null is passed on to Implementation.Mask unchanged.
		/// </summary>
		public static readonly DependencyProperty MaskProperty = Infragistics.DependencyPropertyUtilities.Register("Mask",
			typeof(System.String),
			typeof(XamInput),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.Mask = (string)v, "Mask");
			});

		public string Mask
		{
			get
			{
				return (string)this.GetValue(MaskProperty);
			}
			set
			{
				this.SetValue(MaskProperty, value);
			}
		}

		/// <summary>
		/// Placeholder also defaults to the string "text", the same literal InputType uses.
		/// </summary>
		public static readonly DependencyProperty PlaceholderProperty = Infragistics.DependencyPropertyUtilities.Register("Placeholder",
			typeof(System.String),
			typeof(XamInput),
			"text",
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.Placeholder = (string)v, "Placeholder");
			});

		public string Placeholder
		{
			get
			{
				return (string)this.GetValue(PlaceholderProperty);
			}
			set
			{
				this.SetValue(PlaceholderProperty, value);
			}
		}

		/// <summary>
		/// A string rather than a char, so the type allows values of any length, including empty.
		/// The value is passed on as is.
		/// </summary>
		public static readonly DependencyProperty PromptCharProperty = Infragistics.DependencyPropertyUtilities.Register("PromptChar",
			typeof(System.String),
			typeof(XamInput),
			"_",
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.PromptChar = (string)v, "PromptChar");
			});

		public string PromptChar
		{
			get
			{
				return (string)this.GetValue(PromptCharProperty);
			}
			set
			{
				this.SetValue(PromptCharProperty, value);
			}
		}

		/// <summary>
		/// Written independently of SelectionStart. To set both ends in one call, use
		/// SetSelectionRange.
		/// </summary>
		public static readonly DependencyProperty SelectionEndProperty = Infragistics.DependencyPropertyUtilities.Register("SelectionEnd",
			typeof(System.Int32),
			typeof(XamInput),
			0,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.SelectionEnd = (int)v, "SelectionEnd");
			});

		public int SelectionEnd
		{
			get
			{
				return (int)this.GetValue(SelectionEndProperty);
			}
			set
			{
				this.SetValue(SelectionEndProperty, value);
			}
		}

		/// <summary>
		/// Each selection property is assigned to the implementation separately, so setting Start
		/// and then End goes through two separate callbacks.
		/// </summary>
		public static readonly DependencyProperty SelectionStartProperty = Infragistics.DependencyPropertyUtilities.Register("SelectionStart",
			typeof(System.Int32),
			typeof(XamInput),
			0,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.SelectionStart = (int)v, "SelectionStart");
			});

		public int SelectionStart
		{
			get
			{
				return (int)this.GetValue(SelectionStartProperty);
			}
			set
			{
				this.SetValue(SelectionStartProperty, value);
			}
		}

		public static readonly DependencyProperty ShowSpinnerProperty = Infragistics.DependencyPropertyUtilities.Register("ShowSpinner",
			typeof(System.Boolean),
			typeof(XamInput),
			true,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.ShowSpinner = (bool)v, "ShowSpinner");
			});

		public bool ShowSpinner
		{
			get
			{
				return (bool)this.GetValue(ShowSpinnerProperty);
			}
			set
			{
				this.SetValue(ShowSpinnerProperty, value);
			}
		}

		public static readonly DependencyProperty TextAlignmentProperty = Infragistics.DependencyPropertyUtilities.Register("TextAlignment",
			typeof(System.Windows.HorizontalAlignment),
			typeof(XamInput),
			System.Windows.HorizontalAlignment.Left,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.TextAlignment = (System.Windows.HorizontalAlignment)v, "TextAlignment");
			});

		public System.Windows.HorizontalAlignment TextAlignment
		{
			get
			{
				return (System.Windows.HorizontalAlignment)this.GetValue(TextAlignmentProperty);
			}
			set
			{
				this.SetValue(TextAlignmentProperty, value);
			}
		}

		public static readonly DependencyProperty TextColorProperty = Infragistics.DependencyPropertyUtilities.Register("TextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamInput),
			Input.DefaultTextColor,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.TextColor = (System.Windows.Media.Brush)v, "TextColor");
			});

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
		/// The text value is a string and defaults to null. Implementation changes to it come back
		/// through the "Value" case below via SetCurrentValue, which leaves existing bindings on
		/// this property in place.
		/// </summary>
		public static readonly DependencyProperty ValueProperty = Infragistics.DependencyPropertyUtilities.Register("Value",
			typeof(System.String),
			typeof(XamInput),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) =>
			{
				SetInnerProperty((XamInput)d, e.NewValue, (XamInput c, object v) => c.Implementation.Value = (string)v, "Value");
			});

		public string Value
		{
			get
			{
				return (string)this.GetValue(ValueProperty);
			}
			set
			{
				this.SetValue(ValueProperty, value);
			}
		}


		/// <summary>
		/// Attached to Implementation.Change only while _change has handlers. It converts the
		/// internal event args with WidgetUtilities.ToExternalObject and casts the result to the
		/// public InputChangeEventArgs type before raising.
		/// </summary>
		private void OnChange(object sender, Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs args)
		{
			this.OnChange((InputChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}

		/// <summary>
		/// Override point for derived controls. Copying the delegate into a local means a handler
		/// removed during the call cannot null it between the check and the invoke.
		/// </summary>
		protected virtual void OnChange(InputChangeEventArgs e)
		{
			var h = this._change;
			if (h != null)
				h(this, e);
		}

		/// <summary>
		/// Holds only the public subscribers. Its null and non-null transitions decide whether this
		/// control is attached to the implementation's event.
		/// </summary>
		private InputChangeEventHandler _change;

		/// <summary>
		/// Every event in this class uses this accessor pattern, so the implementation never calls
		/// back into a control that nobody is listening to.
		/// </summary>
		public event InputChangeEventHandler Change
		{
			add
			{
				var oldValue = this._change;
				this._change += value;
				// Subscribes only on the null to non-null change. For example: add A, and it
				// subscribes; add B, and nothing more happens. Adding a null handler leaves
				// _change null, so nothing is subscribed.
				if (this._change != null && oldValue == null)
					this.Implementation.Change += OnChange;
			}
			remove
			{
				var oldValue = this._change;
				this._change -= value;
				// Unsubscribes only when the last handler goes. Remove A and B stays, so there is
				// no change; remove B and it detaches. Removing a handler that was never added
				// leaves the delegate as it was, so it never detaches twice.
				if (this._change == null && oldValue != null)
					this.Implementation.Change -= OnChange;
			}
		}

		/// <summary>
		/// Same conversion as OnChange, for the implementation's Changing event.
		/// </summary>
		private void OnChanging(object sender, Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs args)
		{
			this.OnChanging((InputChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}

		protected virtual void OnChanging(InputChangeEventArgs e)
		{
			var h = this._changing;
			if (h != null)
				h(this, e);
		}

		private InputChangeEventHandler _changing;

		public event InputChangeEventHandler Changing
		{
			add
			{
				var oldValue = this._changing;
				this._changing += value;
				if (this._changing != null && oldValue == null)
					this.Implementation.Changing += OnChanging;
			}
			remove
			{
				var oldValue = this._changing;
				this._changing -= value;
				if (this._changing == null && oldValue != null)
					this.Implementation.Changing -= OnChanging;
			}
		}

		/// <summary>
		/// CompositionEnd also carries converted InputChangeEventArgs, unlike CompositionStart.
		/// </summary>
		private void OnCompositionEnd(object sender, Infragistics.Controls.Inputs.Implementation.InputChangeEventArgs args)
		{
			this.OnCompositionEnd((InputChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}

		protected virtual void OnCompositionEnd(InputChangeEventArgs e)
		{
			var h = this._compositionEnd;
			if (h != null)
				h(this, e);
		}

		private InputChangeEventHandler _compositionEnd;

		public event InputChangeEventHandler CompositionEnd
		{
			add
			{
				var oldValue = this._compositionEnd;
				this._compositionEnd += value;
				if (this._compositionEnd != null && oldValue == null)
					this.Implementation.CompositionEnd += OnCompositionEnd;
			}
			remove
			{
				var oldValue = this._compositionEnd;
				this._compositionEnd -= value;
				if (this._compositionEnd == null && oldValue != null)
					this.Implementation.CompositionEnd -= OnCompositionEnd;
			}
		}

		/// <summary>
		/// CompositionStart args are plain EventArgs and are passed through without conversion.
		/// </summary>
		private void OnCompositionStart(object sender, EventArgs e)
		{
			this.OnCompositionStart(e);
		}

		protected virtual void OnCompositionStart(EventArgs e)
		{
			var h = this._compositionStart;
			if (h != null)
				h(this, e);
		}

		private EventHandler<EventArgs> _compositionStart;

		public event EventHandler<EventArgs> CompositionStart
		{
			add
			{
				var oldValue = this._compositionStart;
				this._compositionStart += value;
				if (this._compositionStart != null && oldValue == null)
					this.Implementation.CompositionStart += OnCompositionStart;
			}
			remove
			{
				var oldValue = this._compositionStart;
				this._compositionStart -= value;
				if (this._compositionStart == null && oldValue != null)
					this.Implementation.CompositionStart -= OnCompositionStart;
			}
		}

		/// <summary>
		/// Focus events pass the implementation's EventArgs through unchanged. The sender that
		/// handlers see is this control, not the implementation.
		/// </summary>
		private void OnGotFocus(object sender, EventArgs e)
		{
			this.OnGotFocus(e);
		}

		protected virtual void OnGotFocus(EventArgs e)
		{
			var h = this._gotFocus;
			if (h != null)
				h(this, e);
		}

		private EventHandler<EventArgs> _gotFocus;

		public event EventHandler<EventArgs> GotFocus
		{
			add
			{
				var oldValue = this._gotFocus;
				this._gotFocus += value;
				if (this._gotFocus != null && oldValue == null)
					this.Implementation.GotFocus += OnGotFocus;
			}
			remove
			{
				var oldValue = this._gotFocus;
				this._gotFocus -= value;
				if (this._gotFocus == null && oldValue != null)
					this.Implementation.GotFocus -= OnGotFocus;
			}
		}

		/// <summary>
		/// Key args are passed on as the same object, so a change a handler makes to them is
		/// visible to the implementation after the event returns.
		/// </summary>
		private void OnKeyDown(object sender, KeyEventArgs args)
		{
			this.OnKeyDown(args);
		}

		protected virtual void OnKeyDown(KeyEventArgs e)
		{
			var h = this._keyDown;
			if (h != null)
				h(this, e);
		}

		private KeyEventHandler _keyDown;

		public event KeyEventHandler KeyDown
		{
			add
			{
				var oldValue = this._keyDown;
				this._keyDown += value;
				if (this._keyDown != null && oldValue == null)
					this.Implementation.KeyDown += OnKeyDown;
			}
			remove
			{
				var oldValue = this._keyDown;
				this._keyDown -= value;
				if (this._keyDown == null && oldValue != null)
					this.Implementation.KeyDown -= OnKeyDown;
			}
		}

		/// <summary>
		/// KeyPress uses the same KeyEventHandler type and pass-through as KeyDown and KeyUp.
		/// </summary>
		private void OnKeyPress(object sender, KeyEventArgs args)
		{
			this.OnKeyPress(args);
		}

		protected virtual void OnKeyPress(KeyEventArgs e)
		{
			var h = this._keyPress;
			if (h != null)
				h(this, e);
		}

		private KeyEventHandler _keyPress;

		public event KeyEventHandler KeyPress
		{
			add
			{
				var oldValue = this._keyPress;
				this._keyPress += value;
				if (this._keyPress != null && oldValue == null)
					this.Implementation.KeyPress += OnKeyPress;
			}
			remove
			{
				var oldValue = this._keyPress;
				this._keyPress -= value;
				if (this._keyPress == null && oldValue != null)
					this.Implementation.KeyPress -= OnKeyPress;
			}
		}

		private void OnKeyUp(object sender, KeyEventArgs args)
		{
			this.OnKeyUp(args);
		}

		protected virtual void OnKeyUp(KeyEventArgs e)
		{
			var h = this._keyUp;
			if (h != null)
				h(this, e);
		}

		private KeyEventHandler _keyUp;

		public event KeyEventHandler KeyUp
		{
			add
			{
				var oldValue = this._keyUp;
				this._keyUp += value;
				if (this._keyUp != null && oldValue == null)
					this.Implementation.KeyUp += OnKeyUp;
			}
			remove
			{
				var oldValue = this._keyUp;
				this._keyUp -= value;
				if (this._keyUp == null && oldValue != null)
					this.Implementation.KeyUp -= OnKeyUp;
			}
		}

		/// <summary>
		/// Lost focus uses the same pass-through bridge as GotFocus.
		/// </summary>
		private void OnLostFocus(object sender, EventArgs e)
		{
			this.OnLostFocus(e);
		}

		protected virtual void OnLostFocus(EventArgs e)
		{
			var h = this._lostFocus;
			if (h != null)
				h(this, e);
		}

		private EventHandler<EventArgs> _lostFocus;

		public event EventHandler<EventArgs> LostFocus
		{
			add
			{
				var oldValue = this._lostFocus;
				this._lostFocus += value;
				if (this._lostFocus != null && oldValue == null)
					this.Implementation.LostFocus += OnLostFocus;
			}
			remove
			{
				var oldValue = this._lostFocus;
				this._lostFocus -= value;
				if (this._lostFocus == null && oldValue != null)
					this.Implementation.LostFocus -= OnLostFocus;
			}
		}

		/// <summary>
		/// Mouse args are the WPF MouseButtonEventArgs and are relayed without conversion.
		/// </summary>
		private void OnMouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
		{
			this.OnMouseDown(e);
		}

		protected virtual void OnMouseDown(System.Windows.Input.MouseButtonEventArgs e)
		{
			var h = this._mouseDown;
			if (h != null)
				h(this, e);
		}

		private EventHandler<System.Windows.Input.MouseButtonEventArgs> _mouseDown;

		public event EventHandler<System.Windows.Input.MouseButtonEventArgs> MouseDown
		{
			add
			{
				var oldValue = this._mouseDown;
				this._mouseDown += value;
				if (this._mouseDown != null && oldValue == null)
					this.Implementation.MouseDown += OnMouseDown;
			}
			remove
			{
				var oldValue = this._mouseDown;
				this._mouseDown -= value;
				if (this._mouseDown == null && oldValue != null)
					this.Implementation.MouseDown -= OnMouseDown;
			}
		}

		private void OnMouseUp(object sender, System.Windows.Input.MouseButtonEventArgs e)
		{
			this.OnMouseUp(e);
		}

		protected virtual void OnMouseUp(System.Windows.Input.MouseButtonEventArgs e)
		{
			var h = this._mouseUp;
			if (h != null)
				h(this, e);
		}

		private EventHandler<System.Windows.Input.MouseButtonEventArgs> _mouseUp;

		public event EventHandler<System.Windows.Input.MouseButtonEventArgs> MouseUp
		{
			add
			{
				var oldValue = this._mouseUp;
				this._mouseUp += value;
				if (this._mouseUp != null && oldValue == null)
					this.Implementation.MouseUp += OnMouseUp;
			}
			remove
			{
				var oldValue = this._mouseUp;
				this._mouseUp -= value;
				if (this._mouseUp == null && oldValue != null)
					this.Implementation.MouseUp -= OnMouseUp;
			}
		}

		/// <summary>
		/// The public methods from here on forward straight to the implementation and add no logic
		/// of their own.
		/// </summary>
		public void Blur()
		{
			this.Implementation.Blur();
		}

		public string ExportSerializedVisualModel()
		{
			return this.Implementation.ExportSerializedVisualModel();
		}

		public Infragistics.Controls.Inputs.ExportData.InputVisualModelExport ExportVisualModel()
		{
			return this.Implementation.ExportVisualModel();
		}

		/// <summary>
		/// Public forwards for UI attach and detach. Nothing in this class calls them, so the host
		/// decides when they run.
		/// </summary>
		public void OnAttachedToUI()
		{
			this.Implementation.OnAttachedToUI();
		}

		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}

		/// <summary>
		/// Called once from the constructor. It sets the style key, wires resizing, and creates the
		/// single Grid handed to the implementation.
		/// </summary>
		private void OnCreateImplementation()
		{
			// Makes WPF look up the default style keyed by XamInput, which is where
			// OnApplyTemplate expects a PART_CONTENT element.
			this.DefaultStyleKey = typeof(XamInput);
			// Hooked here for the control's lifetime. This class never unhooks it.
			this.SizeChanged += XamInput_SizeChanged;

			// The Grid exists before any template is applied, so the implementation gets its
			// container at construction. OnApplyTemplate only chooses where that Grid is
			// displayed.
			this._contentGrid = new Grid();
			this.Implementation.ProvideContainer(this._contentGrid);
		}

		/// <summary>
		/// The same Grid is kept for the control's whole life and moved between template parts,
		/// never recreated.
		/// </summary>
		private Grid _contentGrid;

		/// <summary>
		/// Passes each new size to Implementation.View, so the view follows the control's layout
		/// size rather than the Grid's.
		/// </summary>
		private void XamInput_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			this.Implementation.View.NotifySizeChanged(e.NewSize);
		}

		/// <summary>
		/// Entry point for implementation-side changes. First it copies values into the dependency
		/// properties, then it calls the base, then it raises OnPropertyChanged for known names.
		/// Because the copy comes first, a listener notified later already reads the new value.
		/// </summary>
		internal override void OnImplementation_PropertyChanged(string propertyName)
		{
			
			// A null or empty name means a full refresh, so every mirrored property is reread.
			if (System.String.IsNullOrEmpty(propertyName))
			{
				// Read-only properties have to be written with their private keys through
				// SetValue. The writable ones below use SetCurrentValue, which keeps any binding
				// or local value source on the property.
				this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
				this.SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
				this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
				// WPF calls a change callback only when the effective value actually changes.
				// Writing back a value equal to the one just pushed down therefore does not call
				// SetInnerProperty again.
				this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(DensityProperty, this.Implementation.Density);
				this.SetValue(HasValuePropertyKey, this.Implementation.HasValue);
				this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
				this.SetCurrentValue(IncludeLiteralsProperty, this.Implementation.IncludeLiterals);
				this.SetCurrentValue(InputTypeProperty, this.Implementation.InputType);
				this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
				this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
				this.SetCurrentValue(IsReadOnlyProperty, this.Implementation.IsReadOnly);
				this.SetCurrentValue(MaskProperty, this.Implementation.Mask);
				this.SetCurrentValue(PlaceholderProperty, this.Implementation.Placeholder);
				this.SetCurrentValue(PromptCharProperty, this.Implementation.PromptChar);
				this.SetCurrentValue(SelectionEndProperty, this.Implementation.SelectionEnd);
				this.SetCurrentValue(SelectionStartProperty, this.Implementation.SelectionStart);
				this.SetCurrentValue(ShowSpinnerProperty, this.Implementation.ShowSpinner);
				this.SetCurrentValue(TextAlignmentProperty, this.Implementation.TextAlignment);
				this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
				// The four font properties are decoded from the single TextStyle. The second
				// argument of each getter is the same fallback literal used in the registrations.
				this.SetCurrentValue(FontFamilyProperty, Infragistics.FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
				this.SetCurrentValue(FontSizeProperty, Infragistics.FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
				this.SetCurrentValue(FontWeightProperty, Infragistics.FontUtil.GetFontWeight(this.Implementation.TextStyle, System.Windows.FontWeights.Normal));
				this.SetCurrentValue(FontStyleProperty, Infragistics.FontUtil.GetFontStyle(this.Implementation.TextStyle, System.Windows.FontStyles.Normal));
				this.SetCurrentValue(ValueProperty, this.Implementation.Value);
			}
			else 
			{
				// Each name updates only its own mirror, so an unknown name changes nothing here.
				switch(propertyName)
				{

					case "ActualDensity":
					{
						this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
					}
					break;
					case "ActualHoverTextColor":
					{
						this.SetValue(ActualHoverTextColorPropertyKey, this.Implementation.ActualHoverTextColor);
					}
					break;
					case "ActualTextColor":
					{
						this.SetValue(ActualTextColorPropertyKey, this.Implementation.ActualTextColor);
					}
					break;
					case "BaseTheme":
					{
						this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
					}
					break;
					case "Density":
					{
						this.SetCurrentValue(DensityProperty, this.Implementation.Density);
					}
					break;
					case "HasValue":
					{
						this.SetValue(HasValuePropertyKey, this.Implementation.HasValue);
					}
					break;
					case "HoverTextColor":
					{
						this.SetCurrentValue(HoverTextColorProperty, this.Implementation.HoverTextColor);
					}
					break;
					case "IncludeLiterals":
					{
						this.SetCurrentValue(IncludeLiteralsProperty, this.Implementation.IncludeLiterals);
					}
					break;
					case "InputType":
					{
						this.SetCurrentValue(InputTypeProperty, this.Implementation.InputType);
					}
					break;
					case "IsDisabled":
					{
						this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
					}
					break;
					case "IsHover":
					{
						this.SetCurrentValue(IsHoverProperty, this.Implementation.IsHover);
					}
					break;
					case "IsReadOnly":
					{
						this.SetCurrentValue(IsReadOnlyProperty, this.Implementation.IsReadOnly);
					}
					break;
					case "Mask":
					{
						this.SetCurrentValue(MaskProperty, this.Implementation.Mask);
					}
					break;
					case "Placeholder":
					{
						this.SetCurrentValue(PlaceholderProperty, this.Implementation.Placeholder);
					}
					break;
					case "PromptChar":
					{
						this.SetCurrentValue(PromptCharProperty, this.Implementation.PromptChar);
					}
					break;
					case "SelectionEnd":
					{
						this.SetCurrentValue(SelectionEndProperty, this.Implementation.SelectionEnd);
					}
					break;
					case "SelectionStart":
					{
						this.SetCurrentValue(SelectionStartProperty, this.Implementation.SelectionStart);
					}
					break;
					case "ShowSpinner":
					{
						this.SetCurrentValue(ShowSpinnerProperty, this.Implementation.ShowSpinner);
					}
					break;
					case "TextAlignment":
					{
						this.SetCurrentValue(TextAlignmentProperty, this.Implementation.TextAlignment);
					}
					break;
					case "TextColor":
					{
						this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
					}
					break;
					// One TextStyle change refreshes all four font properties, because any of them
					// may have changed inside it.
					case "TextStyle":
					{
						this.SetCurrentValue(FontFamilyProperty, Infragistics.FontUtil.GetFontFamily(this.Implementation.TextStyle, "Verdana"));
						this.SetCurrentValue(FontSizeProperty, Infragistics.FontUtil.GetFontSize(this.Implementation.TextStyle, 13.0));
						this.SetCurrentValue(FontWeightProperty, Infragistics.FontUtil.GetFontWeight(this.Implementation.TextStyle, System.Windows.FontWeights.Normal));
						this.SetCurrentValue(FontStyleProperty, Infragistics.FontUtil.GetFontStyle(this.Implementation.TextStyle, System.Windows.FontStyles.Normal));
					}
					break;
					case "Value":
					{
						this.SetCurrentValue(ValueProperty, this.Implementation.Value);
					}
					break;

				}
			}
			// Runs after the mirrors above are updated and before this class raises its own
			// notifications. The base sees every name, including null, empty and unknown ones.
			base.OnImplementation_PropertyChanged(propertyName);
			// A null or empty name matches no case here. On a full refresh, this method itself
			// raises no notification for any single property.
			switch(propertyName)
			{

				// The implementation reports "TextStyle", but this control has no such property.
				// It raises notifications for the four font properties instead.
				case "TextStyle": 
				{
					this.OnPropertyChanged("FontFamily");
					this.OnPropertyChanged("FontSize");
					this.OnPropertyChanged("FontWeight");
					this.OnPropertyChanged("FontStyle");
				}
				break;
				// Every other mirrored name is raised unchanged, so each case must match a
				// property name exactly.
				case "ActualDensity":
				case "ActualHoverTextColor":
				case "ActualTextColor":
				case "BaseTheme":
				case "Density":
				case "HasValue":
				case "HoverTextColor":
				case "IncludeLiterals":
				case "InputType":
				case "IsDisabled":
				case "IsHover":
				case "IsReadOnly":
				case "Mask":
				case "Placeholder":
				case "PromptChar":
				case "SelectionEnd":
				case "SelectionStart":
				case "ShowSpinner":
				case "TextAlignment":
				case "TextColor":
				case "Value":
				{
					this.OnPropertyChanged(propertyName);
				}
				break;
			}
			
		}


		/// <summary>
		/// Lets callers give the implementation a different container. The constructor has already
		/// provided _contentGrid, and OnApplyTemplate keeps hosting that Grid regardless.
		/// </summary>
		public void ProvideContainer(object container)
		{
			this.Implementation.ProvideContainer(container);
		}

		public void Select()
		{
			this.Implementation.Select();
		}

		/// <summary>
		/// Sends both ends to the implementation in one call, instead of through the separate
		/// SelectionStart and SelectionEnd callbacks.
		/// </summary>
		public void SetSelectionRange(int selectionStart, int selectionEnd)
		{
			this.Implementation.SetSelectionRange(selectionStart, selectionEnd);
		}

		/// <summary>
		/// Moves the one content Grid into the newly applied template's PART_CONTENT.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// Detaches the Grid from the previous template's ContentControl. An element can belong
			// to only one parent at a time, so placing it in the new host would fail if it were
			// still attached.
			if (this.RootContent != null)
				this.RootContent.Content = null;
			// The "as" cast yields null when the template has no PART_CONTENT or it isn't a
			// ContentControl. In that case the Grid is left with no host.
			this.RootContent = this.GetTemplateChild("PART_CONTENT") as ContentControl;

			if (this.RootContent != null)
				this.RootContent.Content = this._contentGrid;
		}

		/// <summary>
		/// Holds the ContentControl that currently hosts _contentGrid, so the next OnApplyTemplate
		/// can release the Grid from it.
		/// </summary>
		internal ContentControl RootContent
		{
			get;
			set;
		}

	}
}
