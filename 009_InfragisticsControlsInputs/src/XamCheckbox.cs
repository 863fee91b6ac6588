using System;
using System.Windows;
using System.Windows.Media;
using System.ComponentModel;
using System.Windows.Controls;
using Infragistics.Controls.Inputs.ExportData;

namespace Infragistics.Controls.Inputs
{
	/// <summary>
	/// A ContentControl which has custom UI that is controlled by a Checkbox instance.
	/// </summary>
	public class XamCheckbox : System.Windows.Controls.ContentControl, global::System.ComponentModel.INotifyPropertyChanged, global::System.Runtime.CompilerServices.IWidgetExternalObject
	{
	#region Members

		/// <summary>
		/// Every public property reads from and writes to this model through the
		/// dependency-property callbacks and the mirroring handler.
		/// </summary>
		internal readonly global::Infragistics.Controls.Inputs.Implementation.Checkbox _implementation;
		/// <summary>
		/// Used to skip extraneous dependency property set calls, to avoid event feedback loops.
		/// </summary>
		protected string _innerPropertyBeingSet;

		/// <summary>
		/// This stays null while there are no external Change handlers. The implementation's Change
		/// event is subscribed only while it is non-null.
		/// </summary>
		private CheckboxChangeEventHandler _change;
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		/// <summary>
		/// The container is created once in OnCreateImplementation and hosted by the template's
		/// content part.
		/// </summary>
		private Grid _contentGrid;
	#endregion Members

	#region Constructor
		/// <summary/>
		public XamCheckbox()
			: this(new global::Infragistics.Controls.Inputs.Implementation.Checkbox())
		{
		}
        internal XamCheckbox(global::Infragistics.Controls.Inputs.Implementation.Checkbox impl)
		{
			// The implementation is assigned before anything else touches it. The readonly field
			// means this control stays paired with one implementation for its whole lifetime.
			this._implementation = impl;
			// This gives the implementation a back-reference to this control, so it can reach the
			// wrapper that owns it.
			this._implementation.ExternalObject = this;

			// Subscription only happens if the implementation supports INotifyPropertyChanged.
			// Otherwise changes made inside it are never mirrored to the dependency properties.
			global::System.ComponentModel.INotifyPropertyChanged inpc = this._implementation as global::System.ComponentModel.INotifyPropertyChanged;
			if (inpc != null)
			{
				// The handler is attached before OnCreateImplementation runs, so any notification
				// raised while the container is handed over is already mirrored.
				inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
			}
			// Setup runs inside the constructor, so the style key, size handler and container grid
			// exist before any template is applied.
			this.OnCreateImplementation();
		}
	#endregion Constructor

	#region Properties
		/// <summary>
		/// Gets the actual border width of the checkbox. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.BorderWidthProperty"/>
		/// </summary>
		public double ActualBorderWidth
		{
			get
			{
				return (double)this.GetValue(ActualBorderWidthProperty);
			}
			private set
			{
				this.SetValue(ActualBorderWidthPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets the actual color of the checked background. See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.CheckedBackgroundColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualCheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualCheckedBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(ActualCheckedBackgroundColorPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets the actual border color of the checkbox when checked. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.CheckedBorderColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualCheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualCheckedBorderColorProperty);
			}
			private set
			{
				this.SetValue(ActualCheckedBorderColorPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets the actual corner radius of the checkbox. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.CornerRadiusProperty"/>
		/// </summary>
		public double ActualCornerRadius
		{
			get
			{
				return (double)this.GetValue(ActualCornerRadiusProperty);
			}
			private set
			{
				this.SetValue(ActualCornerRadiusPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets the actual color of the check mark tick. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.TickColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualTickColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualTickColorProperty);
			}
			private set
			{
				this.SetValue(ActualTickColorPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets the stroke width of the check box check mark indicator. <see cref="F:Infragistics.Controls.Theming.Implementation.CheckboxResolver.TickStrokeWidth"/>
		/// </summary>
		public double ActualTickStrokeWidth
		{
			get
			{
				return (double)this.GetValue(ActualTickStrokeWidthProperty);
			}
			set
			{
				this.SetValue(ActualTickStrokeWidthProperty, value);
			}
		}
		/// <summary>
		/// Gets the actual color of the unchecked background. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBackgroundColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualUncheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualUncheckedBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(ActualUncheckedBackgroundColorPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets the actual border color of the checkbox when unchecked. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBorderColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualUncheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualUncheckedBorderColorProperty);
			}
			private set
			{
				this.SetValue(ActualUncheckedBorderColorPropertyKey, value);
			}
		}
		/// <summary>
		/// Gets or sets the Base Theme of the Checkbox. This property provides the styles, transitions and other 
		/// properties the checkbox uses. See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.BaseThemeProperty"/>
		/// </summary>
		public global::Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
				return (global::Infragistics.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(BaseThemeProperty);
			}
			set
			{
				this.SetValue(BaseThemeProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the border width of the checkbox. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.BorderWidthProperty"/>
		/// </summary>
		public double BorderWidth
		{
			get
			{
				return (double)this.GetValue(BorderWidthProperty);
			}
			set
			{
				this.SetValue(BorderWidthProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the color of the checked background. See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.CheckedBackgroundColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush CheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(CheckedBackgroundColorProperty);
			}
			set
			{
				this.SetValue(CheckedBackgroundColorProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the border color of the checkbox when checked. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.CheckedBorderColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush CheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(CheckedBorderColorProperty);
			}
			set
			{
				this.SetValue(CheckedBorderColorProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the corner radius of the checkbox. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.CornerRadiusProperty"/>
		/// </summary>
		public double CornerRadius
		{
			get
			{
				return (double)this.GetValue(CornerRadiusProperty);
			}
			set
			{
				this.SetValue(CornerRadiusProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets a value indicating whether to disable the ripple animation.
		/// </summary>
		public bool DisableRipple
		{
			get
			{
				return (bool)this.GetValue(DisableRippleProperty);
			}
			set
			{
				this.SetValue(DisableRippleProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets whether all transitions should be disabled.
		/// </summary>
		public bool DisableTransitions
		{
			get
			{
				return (bool)this.GetValue(DisableTransitionsProperty);
			}
			set
			{
				this.SetValue(DisableTransitionsProperty, value);
			}
		}
		/// <summary>
		/// This is the internal access point to the model that every dependency property pushes
		/// into and copies back from.
		/// </summary>
		internal global::Infragistics.Controls.Inputs.Implementation.Checkbox Implementation
		{
			get
			{
				return this._implementation;
			}
		}
		/// <summary>
		/// Gets or sets whether the checkbox is checked. See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.IsCheckedProperty"/>
		/// </summary>
		public bool IsChecked
		{
			get
			{
				return (bool)this.GetValue(IsCheckedProperty);
			}
			set
			{
				this.SetValue(IsCheckedProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets whether the checkbox is disabled. See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.IsDisabledProperty"/>
		/// </summary>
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
		/// <summary>
		/// Gets or sets whether the checkbox is currently in focus. See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.IsFocusedProperty"/>
		/// </summary>
		public bool IsFocused
		{
			get
			{
				return (bool)this.GetValue(IsFocusedProperty);
			}
			set
			{
				this.SetValue(IsFocusedProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets whether the checkbox is indeterminate. This is only allowed when the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsChecked"/> property is set to true.
		/// </summary>
		public bool IsIndeterminate
		{
			get
			{
				return (bool)this.GetValue(IsIndeterminateProperty);
			}
			set
			{
				this.SetValue(IsIndeterminateProperty, value);
			}
		}
		/// <summary>
		/// The explicit interface implementation exposes the implementation object without making
		/// it part of the public surface.
		/// </summary>
		object global::System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
		{
			get
			{
				return this.Implementation;
			}
		}

		/// <summary>
		/// Gets or sets whether the label is positioned before or after the checkbox.  See <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.LabelPositionProperty"/>
		/// </summary>
		public CheckboxLabelPosition LabelPosition
		{
			get
			{
				return (CheckboxLabelPosition)this.GetValue(LabelPositionProperty);
			}
			set
			{
				this.SetValue(LabelPositionProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the color of the check mark tick. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.TickColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush TickColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(TickColorProperty);
			}
			set
			{
				this.SetValue(TickColorProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the stroke width of the check box check mark indicator. <see cref="F:Infragistics.Controls.Theming.Implementation.CheckboxResolver.TickStrokeWidth"/>
		/// </summary>
		public double TickStrokeWidth
		{
			get
			{
				return (double)this.GetValue(TickStrokeWidthProperty);
			}
			set
			{
				this.SetValue(TickStrokeWidthProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the color of the unchecked background. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBackgroundColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush UncheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(UncheckedBackgroundColorProperty);
			}
			set
			{
				this.SetValue(UncheckedBackgroundColorProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the border color of the checkbox when unchecked. <see cref="F:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBorderColorProperty"/>.
		/// </summary>
		public System.Windows.Media.Brush UncheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(UncheckedBorderColorProperty);
			}
			set
			{
				this.SetValue(UncheckedBorderColorProperty, value);
			}
		}
		/// <summary>
		/// Gets or sets the value associated with the Checkbox if used as part of an ItemsControl.
		/// </summary>
		public object Value
		{
			get
			{
				return (object)this.GetValue(ValueProperty);
			}
			set
			{
				this.SetValue(ValueProperty, value);
			}
		}

		/// <summary>
		/// This holds the template's content part after OnApplyTemplate. Until then it is null.
		/// </summary>
		internal ContentControl RootContent
		{
			get;
			set;
		}
	#endregion //Properties

	#region Methods

	#region Export

		/// <summary>
		/// Exports the visual model to serialized object.
		/// </summary>
		public string ExportSerializedVisualModel()
		{
			// The export is produced entirely by the implementation. This control adds nothing of
			// its own to the result.
			return this.Implementation.ExportSerializedVisualModel();
		}

		/// <summary>
		/// Exports the visual model to an object.
		/// </summary>
		public CheckboxVisualModelExport ExportVisualModel()
		{
			// The object form of the same export, also produced by the implementation.
			return this.Implementation.ExportVisualModel();
		}

	#endregion // Export

		/// <summary>
		/// Performs the logic of <i>OnAttachedToUI</i>, so that subclasses can add additional stuff without disturbing the main logic.
		/// </summary>
		/// <remarks>
		/// 	<para>Subclassers can call this method from within their own <i>OnAttachedToUI</i> override. This removes the need for them to
		/// understand knowledge of the existence of the OM (Object Model) behind this control.</para>
		/// 	<para>. If the subclasser has no additional logic, they needn't override.</para>
		/// </remarks>
		public void OnAttachedToUI()
		{
			// This forwards to the implementation. A subclass overriding attach behaviour can call
			// it to keep the base logic.
			this.Implementation.OnAttachedToUI();
		}
		private void OnCreateImplementation()
		{
			// The default style is looked up under the XamCheckbox type key. Subclasses inherit
			// this key unless they set their own.
			this.DefaultStyleKey = typeof(XamCheckbox);
			this.SizeChanged += new SizeChangedEventHandler(XamCheckbox_SizeChanged);
			// A single grid is created per control and kept for its lifetime. OnApplyTemplate
			// places this same grid into each template that gets applied.
			_contentGrid = new Grid();
			// The implementation receives its container here, before any template exists. What it
			// builds goes into the grid, which is shown only once OnApplyTemplate runs.
			Implementation.ProvideContainer(_contentGrid);
		}
		/// <summary>
		/// Performs the logic of <i>OnDetachedFromUI</i>, so that subclasses can add additional stuff without disturbing the main logic.
		/// </summary>
		/// <remarks>
		/// 	<para>Subclassers can call this method from within their own <i>OnDetachedFromUI</i> override. This removes the need for them to
		/// understand knowledge of the existence of the OM (Object Model) behind this control.</para>
		/// 	<para>. If the subclasser has no additional logic, they needn't override.</para>
		/// </remarks>
		public void OnDetachedFromUI()
		{
			// The counterpart of OnAttachedToUI, also forwarded unchanged to the implementation.
			this.Implementation.OnDetachedFromUI();
		}
		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// A change pushed from a dependency property into the implementation makes the
			// implementation raise PropertyChanged for that same name. Returning here stops that
			// echo from being copied back with SetCurrentValue, which would re-enter the
			// property-changed callback and form a feedback loop. Notifications for any other name
			// still pass through.
			if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
			{
				return;
			}
			this.OnImplementation_PropertyChanged(e.PropertyName);
		}
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// When called by INotifyPropertyChanged interface, propertyName will be either null, string.Empty, or the name/path of the property that
			// changed (with most controls, it's just the name of a property, but certain controls may use a property path).
			if (string.IsNullOrEmpty(propertyName))
			{
				// All properties may have changed, copy all values.
				this.SetValue(ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
				this.SetValue(ActualCheckedBackgroundColorPropertyKey, this.Implementation.ActualCheckedBackgroundColor);
				this.SetValue(ActualCheckedBorderColorPropertyKey, this.Implementation.ActualCheckedBorderColor);
				this.SetValue(ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
				this.SetValue(ActualTickColorPropertyKey, this.Implementation.ActualTickColor);
				// ActualTickStrokeWidth is registered as an ordinary, writable dependency property
				// and has no key. Like the settable properties, it is updated with
				// SetCurrentValue.
				this.SetCurrentValue(ActualTickStrokeWidthProperty, this.Implementation.ActualTickStrokeWidth);
				this.SetValue(ActualUncheckedBackgroundColorPropertyKey, this.Implementation.ActualUncheckedBackgroundColor);
				this.SetValue(ActualUncheckedBorderColorPropertyKey, this.Implementation.ActualUncheckedBorderColor);
				// SetCurrentValue changes the effective value without replacing its source. A
				// binding or local value set by the user therefore stays in place when the
				// implementation pushes a value back.
				this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(BorderWidthProperty, this.Implementation.BorderWidth);
				this.SetCurrentValue(CheckedBackgroundColorProperty, this.Implementation.CheckedBackgroundColor);
				this.SetCurrentValue(CheckedBorderColorProperty, this.Implementation.CheckedBorderColor);
				this.SetCurrentValue(CornerRadiusProperty, this.Implementation.CornerRadius);
				this.SetCurrentValue(DisableRippleProperty, this.Implementation.DisableRipple);
				this.SetCurrentValue(DisableTransitionsProperty, this.Implementation.DisableTransitions);
				this.SetCurrentValue(IsCheckedProperty, this.Implementation.IsChecked);
				this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
				this.SetCurrentValue(IsFocusedProperty, this.Implementation.IsFocused);
				this.SetCurrentValue(IsIndeterminateProperty, this.Implementation.IsIndeterminate);
				// The implementation's label-position enum is cast to the public one by underlying
				// value. Both enums must keep the same numeric members, or the positions will not
				// match.
				this.SetCurrentValue(LabelPositionProperty, (CheckboxLabelPosition)this.Implementation.LabelPosition);
				this.SetCurrentValue(TickColorProperty, this.Implementation.TickColor);
				this.SetCurrentValue(TickStrokeWidthProperty, this.Implementation.TickStrokeWidth);
				this.SetCurrentValue(UncheckedBackgroundColorProperty, this.Implementation.UncheckedBackgroundColor);
				this.SetCurrentValue(UncheckedBorderColorProperty, this.Implementation.UncheckedBorderColor);
				this.SetCurrentValue(ValueProperty, this.Implementation.Value);
			}
			else
			{
				// Each case copies a single property from the implementation. Names not listed
				// fall through without any effect.
				switch (propertyName)
				{
					case "ActualBorderWidth":
						{
							// Read-only property, so it is written through its key. The private
							// setter on the property would do the same.
							this.SetValue(ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
							break;
						}
					case "ActualCheckedBackgroundColor":
						{
							this.SetValue(ActualCheckedBackgroundColorPropertyKey, this.Implementation.ActualCheckedBackgroundColor);
							break;
						}
					case "ActualCheckedBorderColor":
						{
							this.SetValue(ActualCheckedBorderColorPropertyKey, this.Implementation.ActualCheckedBorderColor);
							break;
						}
					case "ActualCornerRadius":
						{
							this.SetValue(ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
							break;
						}
					case "ActualTickColor":
						{
							this.SetValue(ActualTickColorPropertyKey, this.Implementation.ActualTickColor);
							break;
						}
					case "ActualTickStrokeWidth":
						{
							// Writable dependency property, so SetCurrentValue is used, as it is
							// for the other settable values.
							this.SetCurrentValue(ActualTickStrokeWidthProperty, this.Implementation.ActualTickStrokeWidth);
							break;
						}
					case "ActualUncheckedBackgroundColor":
						{
							this.SetValue(ActualUncheckedBackgroundColorPropertyKey, this.Implementation.ActualUncheckedBackgroundColor);
							break;
						}
					case "ActualUncheckedBorderColor":
						{
							this.SetValue(ActualUncheckedBorderColorPropertyKey, this.Implementation.ActualUncheckedBorderColor);
							break;
						}
					case "BaseTheme":
						{
							this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
							break;
						}
					case "BorderWidth":
						{
							this.SetCurrentValue(BorderWidthProperty, this.Implementation.BorderWidth);
							break;
						}
					case "CheckedBackgroundColor":
						{
							this.SetCurrentValue(CheckedBackgroundColorProperty, this.Implementation.CheckedBackgroundColor);
							break;
						}
					case "CheckedBorderColor":
						{
							this.SetCurrentValue(CheckedBorderColorProperty, this.Implementation.CheckedBorderColor);
							break;
						}
					case "CornerRadius":
						{
							this.SetCurrentValue(CornerRadiusProperty, this.Implementation.CornerRadius);
							break;
						}
					case "DisableRipple":
						{
							this.SetCurrentValue(DisableRippleProperty, this.Implementation.DisableRipple);
							break;
						}
					case "DisableTransitions":
						{
							this.SetCurrentValue(DisableTransitionsProperty, this.Implementation.DisableTransitions);
							break;
						}
					case "IsChecked":
						{
							this.SetCurrentValue(IsCheckedProperty, this.Implementation.IsChecked);
							break;
						}
					case "IsDisabled":
						{
							this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
							break;
						}
					case "IsFocused":
						{
							this.SetCurrentValue(IsFocusedProperty, this.Implementation.IsFocused);
							break;
						}
					case "IsIndeterminate":
						{
							this.SetCurrentValue(IsIndeterminateProperty, this.Implementation.IsIndeterminate);
							break;
						}
					case "LabelPosition":
						{
							this.SetCurrentValue(LabelPositionProperty, (CheckboxLabelPosition)this.Implementation.LabelPosition);
							break;
						}
					case "TickColor":
						{
							this.SetCurrentValue(TickColorProperty, this.Implementation.TickColor);
							break;
						}
					case "TickStrokeWidth":
						{
							this.SetCurrentValue(TickStrokeWidthProperty, this.Implementation.TickStrokeWidth);
							break;
						}
					case "UncheckedBackgroundColor":
						{
							this.SetCurrentValue(UncheckedBackgroundColorProperty, this.Implementation.UncheckedBackgroundColor);
							break;
						}
					case "UncheckedBorderColor":
						{
							this.SetCurrentValue(UncheckedBorderColorProperty, this.Implementation.UncheckedBorderColor);
							break;
						}
					case "Value":
						{
							this.SetCurrentValue(ValueProperty, this.Implementation.Value);
							break;
						}
				}
			}

			// A null or empty name means every property may have changed. Subscribers get a single
			// notification with an empty name, which INotifyPropertyChanged consumers treat as
			// "all properties". The switch below matches neither null nor empty, so nothing is
			// raised twice.
			if (string.IsNullOrEmpty(propertyName))
			{
				OnPropertyChanged("");
			}
            // Only names in this list are forwarded to PropertyChanged. Any other name the
            // implementation reports is mirrored nowhere and raised nowhere. A new mirrored
            // property must be added here, in the copy switch above and in the copy-all block.
            switch (propertyName)
            {
                case "ActualBorderWidth":
                case "ActualCheckedBackgroundColor":
                case "ActualCheckedBorderColor":
                case "ActualCornerRadius":
                case "ActualTickColor":
                case "ActualTickStrokeWidth":
                case "ActualUncheckedBackgroundColor":
                case "ActualUncheckedBorderColor":
                case "BaseTheme":
                case "BorderWidth":
                case "CheckedBackgroundColor":
                case "CheckedBorderColor":
                case "CornerRadius":
                case "DisableRipple":
                case "DisableTransitions":
                case "IsChecked":
                case "IsDisabled":
                case "IsFocused":
                case "IsIndeterminate":
                case "LabelPosition":
                case "TickColor":
                case "TickStrokeWidth":
                case "UncheckedBackgroundColor":
                case "UncheckedBorderColor":
                case "Value":
                    {
                        OnPropertyChanged(propertyName);
                        break;
                    }
            }
		}
		/// <summary>
		/// Provides the XamCheckbox with a container.
		/// </summary>
		public void ProvideContainer(object container)
		{
			// The implementation receives this container in addition to the grid it was given at
			// construction.
			this.Implementation.ProvideContainer(container);
		}
		/// <summary>
		/// Every property-changed callback below goes through here. The setter writes the new value
		/// into the implementation while _innerPropertyBeingSet names that property, so the
		/// implementation's own echo is ignored.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
		where T : XamCheckbox
		{
			// The previous name is saved and restored, not cleared. If setting one inner property
			// makes the implementation set another mirrored property, the outer suppression is
			// back in force once the inner call returns.
			string oldPBS = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter(d, newValue);
			}
			finally
			{
				// This runs in finally, so an exception thrown by the setter cannot leave a stale
				// name behind. A stale name would silently drop every later notification for that
				// property.
				d._innerPropertyBeingSet = oldPBS;
			}
		}
		private void OnChange(object sender, global::Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventArgs args)
		{
			// The implementation raises its own argument type. It is mapped to the public
			// CheckboxChangeEventArgs before subscribers see it, so external handlers never
			// receive implementation types.
			this.OnChange((CheckboxChangeEventArgs)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args));
		}
		/// <summary>
		/// OnChange event for <see cref="T:Infragistics.Controls.Inputs.XamCheckbox"/>. See <see cref="M:Infragistics.Controls.Inputs.XamCheckbox.OnChange(Infragistics.Controls.Inputs.CheckboxChangeEventArgs)"/>.
		/// </summary>
		protected virtual void OnChange(CheckboxChangeEventArgs e)
		{
			// The delegate is copied to a local, so a handler removed on another thread between
			// the null check and the call cannot cause a null invocation.
			CheckboxChangeEventHandler h = this._change;
			if (h != null)
			{
				h(this, e);
			}
		}
		/// <summary>
		/// Event that fires when a checkbox's state changes.
		/// </summary>
		public event CheckboxChangeEventHandler Change
		{
			add
			{
				// The implementation's Change event is subscribed only while this wrapper has at
				// least one handler. The first add attaches and later adds do not. For example,
				// adding A and then B subscribes once, on A.
				CheckboxChangeEventHandler oldEvent = this._change;
				this._change += value;
				if (this._change != null && oldEvent == null)
				{
					this.Implementation.Change += new global::Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventHandler(this.OnChange);
				}
			}
			remove
			{
				CheckboxChangeEventHandler oldEvent = this._change;
				this._change -= value;
				// The implementation is detached only when the last handler goes away. Removing a
				// handler that was never added leaves _change as it was, so nothing is detached.
				if (this._change == null && oldEvent != null)
				{
					// A new delegate built from the same target and method compares equal, so this
					// removes the subscription made in add.
					this.Implementation.Change -= new global::Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventHandler(this.OnChange);
				}
			}
		}
		/// <summary>
		/// Raises the PropertyChanged event.
		/// </summary>
		/// <param name="propertyName">Name of the property that is changing.</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// The same local copy pattern as in OnChange. With no subscribers the event is simply
			// not raised.
			System.ComponentModel.PropertyChangedEventHandler h = this._propertyChanged;
			if (h != null)
			{
				h(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
		}

		/// <summary>
		/// Implementation of interface member event.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				// PropertyChanged keeps its own delegate field, so OnPropertyChanged can invoke it
				// directly. Unlike Change, it needs no subscription on the implementation, because
				// the implementation's notifications are always received.
				this._propertyChanged += value;
			}
			remove
			{
				this._propertyChanged -= value;
			}
		}

		private void XamCheckbox_SizeChanged(object sender, SizeChangedEventArgs e)
		{
		}

		/// <summary>
		/// Places the checkbox content into the template's content part.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			// The template must contain a part named PART_CONTENT. The direct cast throws if that
			// part is some other type.
			if (RootContent != null)
				RootContent.Content = null;
			RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
			// The grid created at construction becomes the content of the template part. When the
			// template is reapplied, the same grid is moved into the new part.
			RootContent.Content = _contentGrid;
		}
	#endregion //Methods

	#region Dependency Properties
		/// <summary>
		/// Read-only dependency property storage for <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualBorderWidth"/>
		/// </summary>
		/// <remarks>
		/// <para class="body">This DependencyPropertyKey defines the key that should be used to set read-only DependencyProperty instance.</para>
		/// </remarks>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualBorderWidth"/>
		private static readonly System.Windows.DependencyPropertyKey ActualBorderWidthPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualBorderWidth",
			typeof(double),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "BorderWidth")
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualBorderWidth"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualBorderWidth"/>
		public static readonly System.Windows.DependencyProperty ActualBorderWidthProperty = ActualBorderWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only dependency property storage for <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBackgroundColor"/>
		/// </summary>
		/// <remarks>
		/// <para class="body">This DependencyPropertyKey defines the key that should be used to set read-only DependencyProperty instance.</para>
		/// </remarks>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBackgroundColor"/>
		private static readonly System.Windows.DependencyPropertyKey ActualCheckedBackgroundColorPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualCheckedBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "CheckedBackgroundColor")
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBackgroundColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBackgroundColor"/>
		public static readonly System.Windows.DependencyProperty ActualCheckedBackgroundColorProperty = ActualCheckedBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only dependency property storage for <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBorderColor"/>
		/// </summary>
		/// <remarks>
		/// <para class="body">This DependencyPropertyKey defines the key that should be used to set read-only DependencyProperty instance.</para>
		/// </remarks>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBorderColor"/>
		private static readonly System.Windows.DependencyPropertyKey ActualCheckedBorderColorPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualCheckedBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "CheckedBorderColor")
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBorderColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCheckedBorderColor"/>
		public static readonly System.Windows.DependencyProperty ActualCheckedBorderColorProperty = ActualCheckedBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only dependency property storage for <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCornerRadius"/>
		/// </summary>
		/// <remarks>
		/// <para class="body">This DependencyPropertyKey defines the key that should be used to set read-only DependencyProperty instance.</para>
		/// </remarks>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCornerRadius"/>
		private static readonly System.Windows.DependencyPropertyKey ActualCornerRadiusPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualCornerRadius",
			typeof(double),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "CornerRadius")
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCornerRadius"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualCornerRadius"/>
		public static readonly System.Windows.DependencyProperty ActualCornerRadiusProperty = ActualCornerRadiusPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only dependency property storage for <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualTickColor"/>
		/// </summary>
		/// <remarks>
		/// <para class="body">This DependencyPropertyKey defines the key that should be used to set read-only DependencyProperty instance.</para>
		/// </remarks>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualTickColor"/>
		private static readonly System.Windows.DependencyPropertyKey ActualTickColorPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualTickColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "TickColor")
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualTickColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualTickColor"/>
		public static readonly System.Windows.DependencyProperty ActualTickColorProperty = ActualTickColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualTickStrokeWidth"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualTickStrokeWidth"/>
		public static readonly System.Windows.DependencyProperty ActualTickStrokeWidthProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("ActualTickStrokeWidth",
			typeof(double),
			typeof(XamCheckbox),
			global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "TickStrokeWidth")
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// Each callback below writes the new value into the implementation while its
					// own name is marked as being set. The string passed must equal the name the
					// implementation reports, or the echo is not suppressed.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.ActualTickStrokeWidth = (double)v; }, "ActualTickStrokeWidth");
				}
			);
		
		/// <summary>
		/// The default for this read-only brush is resolved from the initial theme with two
		/// transparent brushes as arguments, not from the resolver. That default is fixed once,
		/// when the type is initialized.
		/// </summary>
		private static readonly System.Windows.DependencyPropertyKey ActualUncheckedBackgroundColorPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUncheckedBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.BrushUtil.FromArgb(0, 0, 0, 0), global::Infragistics.BrushUtil.FromArgb(0, 0, 0, 0))
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualUncheckedBackgroundColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualUncheckedBackgroundColor"/>
		public static readonly System.Windows.DependencyProperty ActualUncheckedBackgroundColorProperty = ActualUncheckedBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Read-only dependency property storage for <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualUncheckedBorderColor"/>
		/// </summary>
		/// <remarks>
		/// <para class="body">This DependencyPropertyKey defines the key that should be used to set read-only DependencyProperty instance.</para>
		/// </remarks>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualUncheckedBorderColor"/>
		private static readonly System.Windows.DependencyPropertyKey ActualUncheckedBorderColorPropertyKey =
			global::Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualUncheckedBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox), global::Infragistics.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(global::Infragistics.Controls.Inputs.Implementation.Checkbox._initialTheme, global::Infragistics.Controls.Inputs.Implementation.Checkbox.Resolver, "UncheckedBorderColor")
			, null
			);
		
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualUncheckedBorderColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.ActualUncheckedBorderColor"/>
		public static readonly System.Windows.DependencyProperty ActualUncheckedBorderColorProperty = ActualUncheckedBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.BaseTheme"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.BaseTheme"/>
		public static readonly System.Windows.DependencyProperty BaseThemeProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("BaseTheme",
			typeof(global::Infragistics.Controls.Theming.Implementation.BaseControlTheme),
			typeof(XamCheckbox),
			default(global::Infragistics.Controls.Theming.Implementation.BaseControlTheme)
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// BaseTheme defaults to null. That default is pushed to the implementation
					// only if the value actually changes.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.BaseTheme = (global::Infragistics.Controls.Theming.Implementation.BaseControlTheme)v; }, "BaseTheme");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.BorderWidth"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.BorderWidth"/>
		public static readonly System.Windows.DependencyProperty BorderWidthProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("BorderWidth",
			typeof(double),
			typeof(XamCheckbox),
			double.NaN
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// The default of NaN is pushed to the implementation only when a different
					// value is assigned and then cleared. WPF does not invoke the callback for the
					// default itself.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.BorderWidth = (double)v; }, "BorderWidth");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.CheckedBackgroundColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.CheckedBackgroundColor"/>
		public static readonly System.Windows.DependencyProperty CheckedBackgroundColorProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("CheckedBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox),
			null
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// The brush properties default to null and are forwarded as the Brush
					// reference that was assigned.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.CheckedBackgroundColor = (System.Windows.Media.Brush)v; }, "CheckedBackgroundColor");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.CheckedBorderColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.CheckedBorderColor"/>
		public static readonly System.Windows.DependencyProperty CheckedBorderColorProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("CheckedBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox),
			null
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.CheckedBorderColor = (System.Windows.Media.Brush)v; }, "CheckedBorderColor");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.CornerRadius"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.CornerRadius"/>
		public static readonly System.Windows.DependencyProperty CornerRadiusProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("CornerRadius",
			typeof(double),
			typeof(XamCheckbox),
			double.NaN
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// CornerRadius also defaults to NaN and is forwarded only when its value
					// changes.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.CornerRadius = (double)v; }, "CornerRadius");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.DisableRipple"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.DisableRipple"/>
		public static readonly System.Windows.DependencyProperty DisableRippleProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("DisableRipple",
			typeof(bool),
			typeof(XamCheckbox),
			false
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.DisableRipple = (bool)v; }, "DisableRipple");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.DisableTransitions"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.DisableTransitions"/>
		public static readonly System.Windows.DependencyProperty DisableTransitionsProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("DisableTransitions",
			typeof(bool),
			typeof(XamCheckbox),
			false
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.DisableTransitions = (bool)v; }, "DisableTransitions");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsChecked"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsChecked"/>
		public static readonly System.Windows.DependencyProperty IsCheckedProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("IsChecked",
			typeof(bool),
			typeof(XamCheckbox),
			false
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// IsChecked is forwarded like any other property. Any change of state shows up
					// through the implementation's own notifications and its Change event.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.IsChecked = (bool)v; }, "IsChecked");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsDisabled"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsDisabled"/>
		public static readonly System.Windows.DependencyProperty IsDisabledProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("IsDisabled",
			typeof(bool),
			typeof(XamCheckbox),
			false
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.IsDisabled = (bool)v; }, "IsDisabled");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsFocused"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsFocused"/>
		public static readonly System.Windows.DependencyProperty IsFocusedProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("IsFocused",
			typeof(bool),
			typeof(XamCheckbox),
			false
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.IsFocused = (bool)v; }, "IsFocused");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsIndeterminate"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.IsIndeterminate"/>
		public static readonly System.Windows.DependencyProperty IsIndeterminateProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("IsIndeterminate",
			typeof(bool),
			typeof(XamCheckbox),
			false
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// This callback forwards IsIndeterminate with no check against IsChecked.
					// Whatever the implementation does with the combination is then copied back
					// through its notifications.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.IsIndeterminate = (bool)v; }, "IsIndeterminate");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.LabelPosition"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.LabelPosition"/>
		public static readonly System.Windows.DependencyProperty LabelPositionProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("LabelPosition",
			typeof(CheckboxLabelPosition),
			typeof(XamCheckbox),
			CheckboxLabelPosition.After
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// The reverse cast from the public enum to the implementation enum has the
					// same dependency: member values must match one for one.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.LabelPosition = (global::Infragistics.Controls.Inputs.Implementation.CheckboxLabelPosition)(CheckboxLabelPosition)v; }, "LabelPosition");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.TickColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.TickColor"/>
		public static readonly System.Windows.DependencyProperty TickColorProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("TickColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox),
			null
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.TickColor = (System.Windows.Media.Brush)v; }, "TickColor");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.TickStrokeWidth"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.TickStrokeWidth"/>
		public static readonly System.Windows.DependencyProperty TickStrokeWidthProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("TickStrokeWidth",
			typeof(double),
			typeof(XamCheckbox),
			double.NaN
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// TickStrokeWidth also defaults to NaN and is forwarded only when its value
					// changes.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.TickStrokeWidth = (double)v; }, "TickStrokeWidth");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBackgroundColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBackgroundColor"/>
		public static readonly System.Windows.DependencyProperty UncheckedBackgroundColorProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("UncheckedBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox),
			null
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.UncheckedBackgroundColor = (System.Windows.Media.Brush)v; }, "UncheckedBackgroundColor");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBorderColor"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.UncheckedBorderColor"/>
		public static readonly System.Windows.DependencyProperty UncheckedBorderColorProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("UncheckedBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamCheckbox),
			null
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.UncheckedBorderColor = (System.Windows.Media.Brush)v; }, "UncheckedBorderColor");
				}
			);
		/// <summary>
		/// Identifies the <see cref="P:Infragistics.Controls.Inputs.XamCheckbox.Value"/> dependency property.
		/// </summary>
		/// <seealso cref="P:Infragistics.Controls.Inputs.XamCheckbox.Value"/>
		public static readonly System.Windows.DependencyProperty ValueProperty =
			global::Infragistics.DependencyPropertyUtilities.Register("Value",
			typeof(object),
			typeof(XamCheckbox),
			null
			,
			 delegate(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
				{
					// Value is an object and is forwarded without any cast, so null and values of
					// any type reach the implementation unchanged.
					SetInnerProperty((XamCheckbox)d, e.NewValue, delegate(XamCheckbox c, object v) { c.Implementation.Value = v; }, "Value");
				}
			);
	#endregion //Dependency Properties
	}
}
