using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Theming.Implementation;
using Infragistics;

namespace Infragistics.Controls.Inputs
{
	#region XamCheckbox
	
	/// <summary>
	/// A control that represents a checkbox with ripple effects and transitions
	/// </summary>
	public class XamCheckbox : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
		internal readonly Checkbox _implementation;
		protected string _innerPropertyBeingSet;
		private CheckboxChangeEventHandler _change;
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		private Grid _contentGrid;

#region PROPERTIES
		#region CLRPROP

		#region ActualBorderWidth

		/// <summary>
		/// The default value is resolved once from the initial theme when the type is initialized.
		/// Later updates come only from implementation notifications written through this key.
		/// </summary>
		private static readonly DependencyPropertyKey ActualBorderWidthPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualBorderWidth", typeof(double), typeof(XamCheckbox), ThemeResolver.ResolveDouble(Checkbox._initialTheme, Checkbox.Resolver, "BorderWidth")
			);

		/// <summary>
		/// Identifies the <see cref="ActualBorderWidth"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualBorderWidthProperty = ActualBorderWidthPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a read only as an actual value for <see cref="XamCheckbox.BorderWidth"/>.
		/// </summary>
		/// <seealso cref="ActualBorderWidthProperty"/>
		public double ActualBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamCheckbox.ActualBorderWidthProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualBorderWidthPropertyKey, value);
			}
		}

		#endregion //ActualBorderWidth


		#region ActualCheckedBackgroundColor

		private static readonly DependencyPropertyKey ActualCheckedBackgroundColorPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualCheckedBackgroundColor", typeof(Brush), typeof(XamCheckbox), ThemeResolver.ResolveBrush(Checkbox._initialTheme, Checkbox.Resolver, "CheckedBackgroundColor")
			);

		/// <summary>
		/// Identifies the <see cref="ActualCheckedBackgroundColor"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualCheckedBackgroundColorProperty = ActualCheckedBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// A read only For CheckedBackgroundColor
		/// </summary>
		/// <seealso cref="ActualCheckedBackgroundColorProperty"/>
		public System.Windows.Media.Brush ActualCheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.ActualCheckedBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualCheckedBackgroundColorPropertyKey, value);
			}
		}

		#endregion //ActualCheckedBackgroundColor


		#region ActualCheckedBorderColor

		private static readonly DependencyPropertyKey ActualCheckedBorderColorPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualCheckedBorderColor", typeof(Brush), typeof(XamCheckbox), ThemeResolver.ResolveBrush(Checkbox._initialTheme, Checkbox.Resolver, "CheckedBorderColor")
			);

		/// <summary>
		/// Identifies the <see cref="ActualCheckedBorderColor"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualCheckedBorderColorProperty = ActualCheckedBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a read only as an actual value for <see cref="XamCheckbox.CheckedBorderColor"/>.
		/// </summary>
		/// <seealso cref="ActualCheckedBorderColorProperty"/>
		public System.Windows.Media.Brush ActualCheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.ActualCheckedBorderColorProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualCheckedBorderColorPropertyKey, value);
			}
		}

		#endregion //ActualCheckedBorderColor


		#region ActualCornerRadius

		private static readonly DependencyPropertyKey ActualCornerRadiusPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualCornerRadius", typeof(double), typeof(XamCheckbox), ThemeResolver.ResolveDouble(Checkbox._initialTheme, Checkbox.Resolver, "CornerRadius")
			);

		/// <summary>
		/// Identifies the <see cref="ActualCornerRadius"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualCornerRadiusProperty = ActualCornerRadiusPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a read only as an actual value for <see cref="XamCheckbox.CornerRadius"/>.
		/// </summary>
		/// <seealso cref="ActualCornerRadiusProperty"/>
		public double ActualCornerRadius
		{
			get
			{
				return (double)this.GetValue(XamCheckbox.ActualCornerRadiusProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualCornerRadiusPropertyKey, value);
			}
		}

		#endregion //ActualCornerRadius


		#region ActualTickColor

		private static readonly DependencyPropertyKey ActualTickColorPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualTickColor", typeof(Brush), typeof(XamCheckbox), ThemeResolver.ResolveBrush(Checkbox._initialTheme, Checkbox.Resolver, "TickColor")
			);

		/// <summary>
		/// Identifies the <see cref="ActualTickColor"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualTickColorProperty = ActualTickColorPropertyKey.DependencyProperty;

		/// <summary>
		/// A read only For TickColor
		/// </summary>
		/// <seealso cref="ActualTickColorProperty"/>
		public System.Windows.Media.Brush ActualTickColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.ActualTickColorProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualTickColorPropertyKey, value);
			}
		}

		#endregion //ActualTickColor


		#region ActualTickStrokeWidth

		/// <summary>
		/// Identifies the <see cref="ActualTickStrokeWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualTickStrokeWidthProperty
			= DependencyPropertyUtilities.Register("ActualTickStrokeWidth", typeof(double), typeof(XamCheckbox), ThemeResolver.ResolveDouble(Checkbox._initialTheme, Checkbox.Resolver, "TickStrokeWidth"), (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.ActualTickStrokeWidth = (double)v, "ActualTickStrokeWidth");
			});

		/// <summary>
		/// For ActualTickStrokeWidth
		/// </summary>
		/// <seealso cref="ActualTickStrokeWidthProperty"/>
		public double ActualTickStrokeWidth
		{
			get
			{
				return (double)this.GetValue(XamCheckbox.ActualTickStrokeWidthProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.ActualTickStrokeWidthProperty, value);
			}
		}

		#endregion //ActualTickStrokeWidth


		#region ActualUncheckedBackgroundColor

		/// <summary>
		/// Unlike its siblings, this default is not looked up by name. Both brush arguments are
		/// fully transparent, so the default is transparent regardless of the initial theme.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUncheckedBackgroundColorPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualUncheckedBackgroundColor", typeof(Brush), typeof(XamCheckbox), ThemeResolver.ResolveBrush(Checkbox._initialTheme, BrushUtil.FromArgb(0, 0, 0, 0), BrushUtil.FromArgb(0, 0, 0, 0))
			);

		/// <summary>
		/// Identifies the <see cref="ActualUncheckedBackgroundColor"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualUncheckedBackgroundColorProperty = ActualUncheckedBackgroundColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a read only as an actual value for <see cref="XamCheckbox.UncheckedBackgroundColor"/>.
		/// </summary>
		/// <seealso cref="ActualUncheckedBackgroundColorProperty"/>
		public System.Windows.Media.Brush ActualUncheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.ActualUncheckedBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualUncheckedBackgroundColorPropertyKey, value);
			}
		}

		#endregion //ActualUncheckedBackgroundColor


		#region ActualUncheckedBorderColor

		private static readonly DependencyPropertyKey ActualUncheckedBorderColorPropertyKey
			= DependencyPropertyUtilities.RegisterReadOnly("ActualUncheckedBorderColor", typeof(Brush), typeof(XamCheckbox), ThemeResolver.ResolveBrush(Checkbox._initialTheme, Checkbox.Resolver, "UncheckedBorderColor")
			);

		/// <summary>
		/// Identifies the <see cref="ActualUncheckedBorderColor"/> dependency property.
		/// </summary>
		/// <remarks>
		/// <para class="body">This property was not originally designed as a Dependency Property and is not usually needed.  However, it may be useful to reference this member as the source of a Binding in limited circumstances.</para>
		/// </remarks>
		public static readonly DependencyProperty ActualUncheckedBorderColorProperty = ActualUncheckedBorderColorPropertyKey.DependencyProperty;

		/// <summary>
		/// Gets a read only as an actual value for <see cref="XamCheckbox.UncheckedBorderColor"/>.
		/// </summary>
		/// <seealso cref="ActualUncheckedBorderColorProperty"/>
		public System.Windows.Media.Brush ActualUncheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.ActualUncheckedBorderColorProperty);
			}
			private set
			{
				this.SetValue(XamCheckbox.ActualUncheckedBorderColorPropertyKey, value);
			}
		}

		#endregion //ActualUncheckedBorderColor


		#region BaseTheme

		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty
			= DependencyPropertyUtilities.Register("BaseTheme", typeof(BaseControlTheme), typeof(XamCheckbox), default(BaseControlTheme), (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (BaseControlTheme)v, "BaseTheme");
			});

		/// <summary>
		/// For BaseTheme.
		/// </summary>
		/// <seealso cref="BaseThemeProperty"/>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
				return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(XamCheckbox.BaseThemeProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.BaseThemeProperty, value);
			}
		}

		#endregion //BaseTheme


		#region BorderWidth

		/// <summary>
		/// Identifies the <see cref="BorderWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderWidthProperty
			= DependencyPropertyUtilities.Register("BorderWidth", typeof(double), typeof(XamCheckbox), double.NaN, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.BorderWidth = (double)v, "BorderWidth");
			});

		/// <summary>
		/// For BorderWidth
		/// </summary>
		/// <seealso cref="BorderWidthProperty"/>
		public double BorderWidth
		{
			get
			{
				return (double)this.GetValue(XamCheckbox.BorderWidthProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.BorderWidthProperty, value);
			}
		}

		#endregion //BorderWidth


		#region CheckedBackgroundColor

		/// <summary>
		/// Identifies the <see cref="CheckedBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CheckedBackgroundColorProperty
			= DependencyPropertyUtilities.Register("CheckedBackgroundColor", typeof(Brush), typeof(XamCheckbox), null, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.CheckedBackgroundColor = (Brush)v, "CheckedBackgroundColor");
			});

		/// <summary>
		/// Gets or sets the CheckedBackgroundColor
		/// </summary>
		/// <seealso cref="CheckedBackgroundColorProperty"/>
		public System.Windows.Media.Brush CheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.CheckedBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.CheckedBackgroundColorProperty, value);
			}
		}

		#endregion //CheckedBackgroundColor


		#region CheckedBorderColor

		/// <summary>
		/// Identifies the <see cref="CheckedBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CheckedBorderColorProperty
			= DependencyPropertyUtilities.Register("CheckedBorderColor", typeof(Brush), typeof(XamCheckbox), null, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.CheckedBorderColor = (Brush)v, "CheckedBorderColor");
			});

		/// <summary>
		/// Gets or sets the CheckedBorderColor
		/// </summary>
		/// <seealso cref="CheckedBorderColorProperty"/>
		public System.Windows.Media.Brush CheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.CheckedBorderColorProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.CheckedBorderColorProperty, value);
			}
		}

		#endregion //CheckedBorderColor


		#region CornerRadius

		/// <summary>
		/// Identifies the <see cref="CornerRadius"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CornerRadiusProperty
			= DependencyPropertyUtilities.Register("CornerRadius", typeof(double), typeof(XamCheckbox), double.NaN, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.CornerRadius = (double)v, "CornerRadius");
			});

		/// <summary>
		/// For CornerRadius.
		/// </summary>
		/// <seealso cref="CornerRadiusProperty"/>
		public double CornerRadius
		{
			get
			{
				return (double)this.GetValue(XamCheckbox.CornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.CornerRadiusProperty, value);
			}
		}

		#endregion //CornerRadius


		#region DisableRipple

		/// <summary>
		/// Identifies the <see cref="DisableRipple"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DisableRippleProperty
			= DependencyPropertyUtilities.Register("DisableRipple", typeof(bool), typeof(XamCheckbox), false, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.DisableRipple = (bool)v, "DisableRipple");
			});

		/// <summary>
		/// For DisableRipple
		/// </summary>
		/// <seealso cref="DisableRippleProperty"/>
		public bool DisableRipple
		{
			get
			{
				return (bool)this.GetValue(XamCheckbox.DisableRippleProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.DisableRippleProperty, value);
			}
		}

		#endregion //DisableRipple


		#region DisableTransitions

		/// <summary>
		/// Identifies the <see cref="DisableTransitions"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DisableTransitionsProperty
			= DependencyPropertyUtilities.Register("DisableTransitions", typeof(bool), typeof(XamCheckbox), false, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.DisableTransitions = (bool)v, "DisableTransitions");
			});

		/// <summary>
		/// For DisableTransitions
		/// </summary>
		/// <seealso cref="DisableTransitionsProperty"/>
		public bool DisableTransitions
		{
			get
			{
				return (bool)this.GetValue(XamCheckbox.DisableTransitionsProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.DisableTransitionsProperty, value);
			}
		}

		#endregion //DisableTransitions


		#region Implementation

		internal Checkbox Implementation
		{
			get
			{
				return _implementation;
			}
		}

		#endregion //Implementation

		
		#region IsChecked

		/// <summary>
		/// Identifies the <see cref="IsChecked"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsCheckedProperty
			= DependencyPropertyUtilities.Register("IsChecked", typeof(bool), typeof(XamCheckbox), false, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.IsChecked = (bool)v, "IsChecked");
			});

		/// <summary>
		/// For IsChecked.
		/// </summary>
		/// <seealso cref="IsCheckedProperty"/>
		public bool IsChecked
		{
			get
			{
				return (bool)this.GetValue(XamCheckbox.IsCheckedProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.IsCheckedProperty, value);
			}
		}

		#endregion //IsChecked


		#region IsDisabled

		/// <summary>
		/// Identifies the <see cref="IsDisabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDisabledProperty
			= DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamCheckbox), false, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled");
			});

		/// <summary>
		/// For IsDisabled.
		/// </summary>
		/// <seealso cref="IsDisabledProperty"/>
		public bool IsDisabled
		{
			get
			{
				return (bool)this.GetValue(XamCheckbox.IsDisabledProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.IsDisabledProperty, value);
			}
		}

		#endregion //IsDisabled


		#region IsFocused

		/// <summary>
		/// Identifies the <see cref="IsFocused"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsFocusedProperty
			= DependencyPropertyUtilities.Register("IsFocused", typeof(bool), typeof(XamCheckbox), false, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.IsFocused = (bool)v, "IsFocused");
			});

		/// <summary>
		/// For IsFocused
		/// </summary>
		/// <seealso cref="IsFocusedProperty"/>
		public bool IsFocused
		{
			get
			{
				return (bool)this.GetValue(XamCheckbox.IsFocusedProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.IsFocusedProperty, value);
			}
		}

		#endregion //IsFocused


		#region IsIndeterminate

		/// <summary>
		/// Identifies the <see cref="IsIndeterminate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsIndeterminateProperty
			= DependencyPropertyUtilities.Register("IsIndeterminate", typeof(bool), typeof(XamCheckbox), false, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.IsIndeterminate = (bool)v, "IsIndeterminate");
			});

		/// <summary>
		/// For IsIndeterminate
		/// </summary>
		/// <seealso cref="IsIndeterminateProperty"/>
		public bool IsIndeterminate
		{
			get
			{
				return (bool)this.GetValue(XamCheckbox.IsIndeterminateProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.IsIndeterminateProperty, value);
			}
		}

		#endregion //IsIndeterminate

		/// <summary>
		/// Exposes the wrapped implementation to code that works with the external object
		/// interface.
		/// </summary>
		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }



		#region LabelPosition

		/// <summary>
		/// Identifies the <see cref="LabelPosition"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LabelPositionProperty
			= DependencyPropertyUtilities.Register("LabelPosition", typeof(CheckboxLabelPosition), typeof(XamCheckbox), CheckboxLabelPosition.After, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.LabelPosition = (Infragistics.Controls.Inputs.Implementation.CheckboxLabelPosition)(CheckboxLabelPosition)v, "LabelPosition");
			});

		/// <summary>
		/// For LabelPosition
		/// </summary>
		/// <seealso cref="LabelPositionProperty"/>
		public CheckboxLabelPosition LabelPosition
		{
			get
			{
				return (CheckboxLabelPosition)this.GetValue(XamCheckbox.LabelPositionProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.LabelPositionProperty, value);
			}
		}

		#endregion //LabelPosition


		#region TickColor

		/// <summary>
		/// Identifies the <see cref="TickColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TickColorProperty
			= DependencyPropertyUtilities.Register("TickColor", typeof(Brush), typeof(XamCheckbox), null, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.TickColor = (Brush)v, "TickColor");
			});

		/// <summary>
		/// Gets or sets the TickColor
		/// </summary>
		/// <seealso cref="TickColorProperty"/>
		public System.Windows.Media.Brush TickColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.TickColorProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.TickColorProperty, value);
			}
		}

		#endregion //TickColor


		#region TickStrokeWidth

		/// <summary>
		/// Identifies the <see cref="TickStrokeWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TickStrokeWidthProperty
			= DependencyPropertyUtilities.Register("TickStrokeWidth", typeof(double), typeof(XamCheckbox), double.NaN, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.TickStrokeWidth = (double)v, "TickStrokeWidth");
			});

		/// <summary>
		/// For TickStrokeWidth
		/// </summary>
		/// <seealso cref="TickStrokeWidthProperty"/>
		public double TickStrokeWidth
		{
			get
			{
				return (double)this.GetValue(XamCheckbox.TickStrokeWidthProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.TickStrokeWidthProperty, value);
			}
		}

		#endregion //TickStrokeWidth


		#region UncheckedBackgroundColor

		/// <summary>
		/// Identifies the <see cref="UncheckedBackgroundColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UncheckedBackgroundColorProperty
			= DependencyPropertyUtilities.Register("UncheckedBackgroundColor", typeof(Brush), typeof(XamCheckbox), null, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.UncheckedBackgroundColor = (Brush)v, "UncheckedBackgroundColor");
			});

		/// <summary>
		/// Gets or sets the UncheckedBackgroundColor
		/// </summary>
		/// <seealso cref="UncheckedBackgroundColorProperty"/>
		public System.Windows.Media.Brush UncheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.UncheckedBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.UncheckedBackgroundColorProperty, value);
			}
		}

		#endregion //UncheckedBackgroundColor


		#region UncheckedBorderColor

		/// <summary>
		/// Identifies the <see cref="UncheckedBorderColor"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UncheckedBorderColorProperty
			= DependencyPropertyUtilities.Register("UncheckedBorderColor", typeof(Brush), typeof(XamCheckbox), null, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.UncheckedBorderColor = (Brush)v, "UncheckedBorderColor");
			});

		/// <summary>
		/// Gets or sets the UncheckedBorderColor
		/// </summary>
		/// <seealso cref="UncheckedBorderColorProperty"/>
		public System.Windows.Media.Brush UncheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamCheckbox.UncheckedBorderColorProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.UncheckedBorderColorProperty, value);
			}
		}

		#endregion //UncheckedBorderColor


		#region Value

		/// <summary>
		/// Identifies the <see cref="Value"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ValueProperty
			= DependencyPropertyUtilities.Register("Value", typeof(object), typeof(XamCheckbox), null, (d, e) =>
			{
				SetInnerProperty((XamCheckbox)d, e.NewValue, (c, v) => c.Implementation.Value = v, "Value");
			});

		/// <summary>
		/// Gets or sets the Value
		/// </summary>
		/// <seealso cref="ValueProperty"/>
		public object Value
		{
			get
			{
				return (object)this.GetValue(XamCheckbox.ValueProperty);
			}
			set
			{
				this.SetValue(XamCheckbox.ValueProperty, value);
			}
		}

		#endregion //Value

		#endregion //CLRPROP
		
#endregion //PROPERTIES
		/// <summary>
		/// Implements the written part of a clr property backed by a dependency property.
		/// </summary>
		/// <typeparam name="T">The type of the control.</typeparam>
		/// <param name="d">The object on which the property was set.</param>
		/// <param name="newValue">The new value of the property.</param>
		/// <param name="setter">The action to call to actually set the value.</param>
		/// <param name="propertyName">The name of the property.</param>
		/// <remarks>The call should occur from the static changed event handler for the property, which is registered in the Register call for the property.
		/// <para/>The call will set a flag to the clr property doesn't try to update the underlying widget while it is raising notification.</remarks>
		internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : XamCheckbox
		{
			// The previous marker is saved and restored instead of being cleared. A setter can
			// cause the implementation to set another wrapped property, which re-enters this
			// method. Example: while "IsChecked" is being set, a nested "IsIndeterminate" set
			// marks "IsIndeterminate" and then puts "IsChecked" back. Clearing to null at that
			// point would let later echoes of "IsChecked" through.
			string oldValue = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter(d, newValue);
			}
			finally
			{
				// This runs in finally so that a throwing setter cannot leave the marker set. A
				// stuck marker would silently swallow every later notification for that property
				// name.
				d._innerPropertyBeingSet = oldValue;
			}
		}


        /// <summary>
        /// Creates an instance of this class.
        /// </summary>
        public XamCheckbox() : this(new Checkbox())
        {
		}

        /// <summary>
        /// The order matters here. ExternalObject is set first so that anything the implementation
        /// raises can map back to this wrapper. The PropertyChanged hook is made before
        /// OnCreateImplementation, so notifications caused by ProvideContainer are mirrored.
        /// Notifications raised before the hook are caught up by the empty-name branch in
        /// OnImplementation_PropertyChanged.
        /// </summary>
        internal XamCheckbox(Checkbox impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;

            // If the implementation does not implement INotifyPropertyChanged, no mirroring
            // happens. The dependency properties then keep their registered defaults.
            INotifyPropertyChanged npc = _implementation as INotifyPropertyChanged;
            if (npc != null)
            {
                npc.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }
            this.OnCreateImplementation();
        }

		/// <summary>
		/// Occurs when the Checkbox value has been changed.
		/// </summary>
		public event CheckboxChangeEventHandler Change
        {
            add
            {
                CheckboxChangeEventHandler old = _change;
                _change += value;

                // The handler is subscribed to the implementation only on the transition from no
                // subscribers to the first one. Later additions do not attach OnChange again, so
                // the event is never raised more than once per change.
                if (_change != null && old == null)
                    this.Implementation.Change += OnChange;
            }
            remove
            {
                CheckboxChangeEventHandler old = _change;
                _change -= value;

                // The handler is unsubscribed only when the last subscriber leaves. While no one
                // listens, the implementation holds no reference back to this wrapper for the
                // event.
                if (_change == null && old != null)
                    this.Implementation.Change -= OnChange;
            }
        }

		void OnChange(object sender, Infragistics.Controls.Inputs.Implementation.CheckboxChangeEventArgs args)
		{
			// The implementation's event args are wrapped into their external counterpart before
			// the public event is raised. The cast assumes WidgetUtilities returns
			// CheckboxChangeEventArgs for this args type.
			this.OnChange((CheckboxChangeEventArgs)WidgetUtilities.ToExternalObject(args));
		}

		/// <summary>
		/// Raises the Change event.
		/// </summary>
		/// <param name="e">The event args.</param>
		protected virtual void OnChange(CheckboxChangeEventArgs e)
		{
			// INTERNAL - do not document
			CheckboxChangeEventHandler d = _change;
			if (d != null)
				d(this, e);
		}

		/// <summary>
		/// Occurs when a property value changes.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				_propertyChanged += value;
			}
			remove
			{
				_propertyChanged -= value;
			}
		}

		/// <summary>
		/// Raises the PropertyChanged event.
		/// </summary>
		/// <param name="propertyName">The property name.</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// INTERNAL - do not document
			System.ComponentModel.PropertyChangedEventHandler d = _propertyChanged;
			if (d != null)
				d(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
		}

		private void XamCheckbox_SizeChanged(object sender, SizeChangedEventArgs e)
		{
		}

		/// <summary>
		/// Hosts the content grid in the template's content part.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// The template must contain a ContentControl named PART_CONTENT. If that part is
			// missing, RootContent is null and the next line throws. If the part has another type,
			// the cast throws.
			if (this.RootContent != null)
				this.RootContent.Content = null;
			this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
			this.RootContent.Content = _contentGrid;
		}

		internal ContentControl RootContent 
		{
			get;
			set;
		}

		#region ExportSerializedVisualModel(...)
		/// <summary>
		/// Export an object encapsulating a simplified visual model of a Checkbox.
		/// </summary>
		/// <returns>
		/// The serialized visual model.
		/// </returns>
		public string ExportSerializedVisualModel()
		{
			return this.Implementation.ExportSerializedVisualModel();
		}
		#endregion //ExportSerializedVisualModel(...)

		#region ExportVisualModel()
		/// <summary>
		///  Export an object encapsulating a simplified visual model of a Checkbox.
		/// </summary>
		/// <returns>
		/// An object describing the visual model.
		/// </returns>
		public CheckboxVisualModelExport ExportVisualModel()
		{
			return this.Implementation.ExportVisualModel();
		}
		#endregion //ExportVisualModel()

		#region OnImplementation_PropertyChanged(...)
		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Drops the echo of a change this wrapper is itself pushing into the implementation.
			// SetInnerProperty stores the property name in _innerPropertyBeingSet before calling
			// the setter, so a notification with that same name is the round trip of our own
			// write. Without this check, the handler would call SetCurrentValue on the property
			// whose changed callback is still running, and PropertyChanged would fire a second
			// time.
			if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
				return;

			this.OnImplementation_PropertyChanged(e.PropertyName);
		}

		internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
			#region Update since notifying before hooking the event
			// A null or empty name is the INotifyPropertyChanged convention for "everything
			// changed". Every mirrored value is copied, so the wrapper catches up with
			// notifications the implementation raised before this handler was hooked in the
			// constructor.
			if (string.IsNullOrEmpty(propertyName))
			{
				// Read-only mirrors must be written through their private keys. Writes through the
				// public DependencyProperty would be rejected for these properties.
				this.SetValue(XamCheckbox.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
				this.SetValue(XamCheckbox.ActualCheckedBackgroundColorPropertyKey, this.Implementation.ActualCheckedBackgroundColor);
				this.SetValue(XamCheckbox.ActualCheckedBorderColorPropertyKey, this.Implementation.ActualCheckedBorderColor);
				this.SetValue(XamCheckbox.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
				this.SetValue(XamCheckbox.ActualTickColorPropertyKey, this.Implementation.ActualTickColor);
				// ActualTickStrokeWidth is registered as a normal read/write property with no key,
				// so it is written the same way as the user-facing properties.
				this.SetCurrentValue(XamCheckbox.ActualTickStrokeWidthProperty, this.Implementation.ActualTickStrokeWidth);
				this.SetValue(XamCheckbox.ActualUncheckedBackgroundColorPropertyKey, this.Implementation.ActualUncheckedBackgroundColor);
				this.SetValue(XamCheckbox.ActualUncheckedBorderColorPropertyKey, this.Implementation.ActualUncheckedBorderColor);
				// SetCurrentValue is used for the settable properties so that a binding or local
				// value the user placed on them is kept. SetValue would replace such a binding
				// with a local value. Each write still triggers the property's changed callback
				// and pushes the same value back into the implementation.
				this.SetCurrentValue(XamCheckbox.BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(XamCheckbox.BorderWidthProperty, this.Implementation.BorderWidth);
				this.SetCurrentValue(XamCheckbox.CheckedBackgroundColorProperty, this.Implementation.CheckedBackgroundColor);
				this.SetCurrentValue(XamCheckbox.CheckedBorderColorProperty, this.Implementation.CheckedBorderColor);
				this.SetCurrentValue(XamCheckbox.CornerRadiusProperty, this.Implementation.CornerRadius);
				this.SetCurrentValue(XamCheckbox.DisableRippleProperty, this.Implementation.DisableRipple);
				this.SetCurrentValue(XamCheckbox.DisableTransitionsProperty, this.Implementation.DisableTransitions);
				this.SetCurrentValue(XamCheckbox.IsCheckedProperty, this.Implementation.IsChecked);
				this.SetCurrentValue(XamCheckbox.IsDisabledProperty, this.Implementation.IsDisabled);
				this.SetCurrentValue(XamCheckbox.IsFocusedProperty, this.Implementation.IsFocused);
				this.SetCurrentValue(XamCheckbox.IsIndeterminateProperty, this.Implementation.IsIndeterminate);
				// The wrapper and the implementation each have their own CheckboxLabelPosition
				// enum. The value is cast across, which relies on the two enums having matching
				// underlying values.
				this.SetCurrentValue(XamCheckbox.LabelPositionProperty, (CheckboxLabelPosition)this.Implementation.LabelPosition);
				this.SetCurrentValue(XamCheckbox.TickColorProperty, this.Implementation.TickColor);
				this.SetCurrentValue(XamCheckbox.TickStrokeWidthProperty, this.Implementation.TickStrokeWidth);
				this.SetCurrentValue(XamCheckbox.UncheckedBackgroundColorProperty, this.Implementation.UncheckedBackgroundColor);
				this.SetCurrentValue(XamCheckbox.UncheckedBorderColorProperty, this.Implementation.UncheckedBorderColor);
				this.SetCurrentValue(XamCheckbox.ValueProperty, this.Implementation.Value);
			}
			else switch (propertyName)
			{
				case "ActualBorderWidth":
					this.SetValue(XamCheckbox.ActualBorderWidthPropertyKey, this.Implementation.ActualBorderWidth);
					break;
				case "ActualCheckedBackgroundColor":
					this.SetValue(XamCheckbox.ActualCheckedBackgroundColorPropertyKey, this.Implementation.ActualCheckedBackgroundColor);
					break;
				case "ActualCheckedBorderColor":
					this.SetValue(XamCheckbox.ActualCheckedBorderColorPropertyKey, this.Implementation.ActualCheckedBorderColor);
					break;
				case "ActualCornerRadius":
					this.SetValue(XamCheckbox.ActualCornerRadiusPropertyKey, this.Implementation.ActualCornerRadius);
					break;
				case "ActualTickColor":
					this.SetValue(XamCheckbox.ActualTickColorPropertyKey, this.Implementation.ActualTickColor);
					break;
				case "ActualTickStrokeWidth":
					this.SetCurrentValue(XamCheckbox.ActualTickStrokeWidthProperty, this.Implementation.ActualTickStrokeWidth);
					break;
				case "ActualUncheckedBackgroundColor":
					this.SetValue(XamCheckbox.ActualUncheckedBackgroundColorPropertyKey, this.Implementation.ActualUncheckedBackgroundColor);
					break;
				case "ActualUncheckedBorderColor":
					this.SetValue(XamCheckbox.ActualUncheckedBorderColorPropertyKey, this.Implementation.ActualUncheckedBorderColor);
					break;
				case "BaseTheme":
					this.SetCurrentValue(XamCheckbox.BaseThemeProperty, this.Implementation.BaseTheme);
					break;
				case "BorderWidth":
					this.SetCurrentValue(XamCheckbox.BorderWidthProperty, this.Implementation.BorderWidth);
					break;
				case "CheckedBackgroundColor":
					this.SetCurrentValue(XamCheckbox.CheckedBackgroundColorProperty, this.Implementation.CheckedBackgroundColor);
					break;
				case "CheckedBorderColor":
					this.SetCurrentValue(XamCheckbox.CheckedBorderColorProperty, this.Implementation.CheckedBorderColor);
					break;
				case "CornerRadius":
					this.SetCurrentValue(XamCheckbox.CornerRadiusProperty, this.Implementation.CornerRadius);
					break;
				case "DisableRipple":
					this.SetCurrentValue(XamCheckbox.DisableRippleProperty, this.Implementation.DisableRipple);
					break;
				case "DisableTransitions":
					this.SetCurrentValue(XamCheckbox.DisableTransitionsProperty, this.Implementation.DisableTransitions);
					break;
				case "IsChecked":
					this.SetCurrentValue(XamCheckbox.IsCheckedProperty, this.Implementation.IsChecked);
					break;
				case "IsDisabled":
					this.SetCurrentValue(XamCheckbox.IsDisabledProperty, this.Implementation.IsDisabled);
					break;
				case "IsFocused":
					this.SetCurrentValue(XamCheckbox.IsFocusedProperty, this.Implementation.IsFocused);
					break;
				case "IsIndeterminate":
					this.SetCurrentValue(XamCheckbox.IsIndeterminateProperty, this.Implementation.IsIndeterminate);
					break;
				case "LabelPosition":
					this.SetCurrentValue(XamCheckbox.LabelPositionProperty, (CheckboxLabelPosition)this.Implementation.LabelPosition);
					break;
				case "TickColor":
					this.SetCurrentValue(XamCheckbox.TickColorProperty, this.Implementation.TickColor);
					break;
				case "TickStrokeWidth":
					this.SetCurrentValue(XamCheckbox.TickStrokeWidthProperty, this.Implementation.TickStrokeWidth);
					break;
				case "UncheckedBackgroundColor":
					this.SetCurrentValue(XamCheckbox.UncheckedBackgroundColorProperty, this.Implementation.UncheckedBackgroundColor);
					break;
				case "UncheckedBorderColor":
					this.SetCurrentValue(XamCheckbox.UncheckedBorderColorProperty, this.Implementation.UncheckedBorderColor);
					break;
				case "Value":
					this.SetCurrentValue(XamCheckbox.ValueProperty, this.Implementation.Value);
					break;
			}
			#endregion //Update since notifying before hooking the event

            // After the full copy, listeners are told that everything changed with an empty name.
            // The method returns early so the per-name switch below is not reached with an empty
            // name.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.OnPropertyChanged("");
				return;
            }

			// Only names in this list are forwarded to PropertyChanged. A new mirrored property
			// needs a case here and also in the copy switch above, or its changes will not reach
			// listeners.
			switch (propertyName)
			{
				case "ActualBorderWidth":
				case "ActualCheckedBackgroundColor":
				case "ActualCheckedBorderColor":
				case "UncheckedBackgroundColor":
				case "ActualCornerRadius":
				case "CheckedBorderColor":
				case "DisableTransitions":
				case "ActualTickColor":
				case "IsIndeterminate":
				case "TickStrokeWidth":
				case "ActualTickStrokeWidth":
				case "ActualUncheckedBackgroundColor":
				case "ActualUncheckedBorderColor":
				case "BaseTheme":
				case "IsChecked":
				case "IsFocused":
				case "TickColor":
				case "BorderWidth":
				case "CheckedBackgroundColor":
				case "CornerRadius":
				case "DisableRipple":
				case "LabelPosition":
				case "IsDisabled":
				case "UncheckedBorderColor":
				case "Value":
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
		#endregion //OnImplementation_PropertyChanged(...)

		#region OnAttachedToUI()
		/// <summary>
		/// Called when the <see cref="XamCheckbox"/> control is attached to the UI.
		/// </summary>
		public void OnAttachedToUI()
		{
			// Forwards to the implementation. Calls to this method are expected to be paired with
			// OnDetachedFromUI.
			this.Implementation.OnAttachedToUI();
        }
		#endregion //OnAttachedToUI()

		#region OnCreateImplementation()
		private void OnCreateImplementation()
        {
			// The default style key points at this type, so the theme style for XamCheckbox
			// supplies the template containing PART_CONTENT.
			this.DefaultStyleKey = typeof(XamCheckbox);

			this.SizeChanged += XamCheckbox_SizeChanged;
			// The grid is created here, before any template exists, and is given to the
			// implementation as its container. OnApplyTemplate later places this same grid into
			// PART_CONTENT.
			_contentGrid = new Grid();
			this.Implementation.ProvideContainer(_contentGrid);
		}
		#endregion //OnCreateImplementation()
		
		#region OnDetachedFromUI()
		/// <summary>
		/// Called when the <see cref="XamCheckbox"/> control is removed from the UI.
		/// </summary>
		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}
		#endregion //OnDetachedFromUI()

		#region ProvideContainer(...)
		/// <summary>
		/// Provides the container that will host the view object.
		/// </summary>
		/// <param name="container">The container (typically an <see cref="ItemsControl"/> that will host the view for the object)</param>
		public void ProvideContainer(object container)
		{
			// Forwards to the implementation. This can replace the grid given in
			// OnCreateImplementation, and that grid is still what OnApplyTemplate hosts.
			this.Implementation.ProvideContainer(container);
		}
		#endregion //ProvideContainer(...)
	}
	#endregion //XamCheckbox
}
