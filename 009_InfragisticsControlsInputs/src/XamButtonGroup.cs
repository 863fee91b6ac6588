/*
 * Wraps a ButtonGroup implementation object in a WPF Control so it can be styled, templated, bound
 * and declared in XAML. Each writable dependency property forwards its new value to the matching
 * implementation property through SetInnerProperty, which records the property name so that the
 * implementation's echo of that change is ignored. Changes that start inside the implementation
 * flow back through its PropertyChanged event to OnImplementation_PropertyChanged, which copies
 * the value onto the matching dependency property and raises this control's own PropertyChanged.
 * The implementation is given a Grid created at construction as its container, and OnApplyTemplate
 * places that Grid inside the PART_CONTENT template part.
 */
using Infragistics;
using Infragistics.Controls.Inputs.Implementation;
using ImpControlDisplayDensity = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity;
using ImpBaseControlTheme = Infragistics.Controls.Theming.Implementation.BaseControlTheme;
using ImpButtonGroupDisplayStyle = Infragistics.Controls.Inputs.Implementation.ButtonGroupDisplayStyle;
using ImpButtonGroupOrientation = Infragistics.Controls.Inputs.Implementation.ButtonGroupOrientation;
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.Windows.Resources;
namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Makes Buttons the XAML content property, so child elements written inside a XamButtonGroup
    /// tag are added to the collection Buttons returns; Buttons has no setter, so that collection
    /// is filled, never replaced. The class derives from Control for styling and templating,
    /// implements INotifyPropertyChanged so plain CLR listeners see changes that start in the
    /// implementation, and implements IWidgetExternalObject so code holding only the interface can
    /// reach the wrapped ButtonGroup through InternalObject.
    /// </summary>
    [System.Windows.Markup.ContentProperty("Buttons")]
    public class XamButtonGroup : Control, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualDensity property.
        /// </summary>
        static readonly DependencyPropertyKey ActualDensityPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualDensity", typeof(ImpControlDisplayDensity), typeof(XamButtonGroup),
                    ImpControlDisplayDensity.Minimal,
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualDensity dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualDensityProperty
            = ActualDensityPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemBackgroundColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemBackgroundColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemBackgroundColor, ButtonGroup.DefaultDenaliLightOutlinedItemBackgroundColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemBackgroundColorProperty
            = ActualItemBackgroundColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemBorderColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemBorderColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemBorderColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemBorderColor, ButtonGroup.DefaultDenaliLightOutlinedItemBorderColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemBorderColorProperty
            = ActualItemBorderColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemBorderWidth property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemBorderWidthPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemBorderWidth", typeof(double), typeof(XamButtonGroup),
                    ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemBorderWidth, ButtonGroup.DefaultDenaliLightOutlinedItemBorderWidth),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemBorderWidth dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemBorderWidthProperty
            = ActualItemBorderWidthPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemCornerRadius property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemCornerRadiusPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemCornerRadius", typeof(double), typeof(XamButtonGroup),
                    ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemCornerRadius, ButtonGroup.DefaultDenaliLightOutlinedItemCornerRadius),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemCornerRadius dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemCornerRadiusProperty
            = ActualItemCornerRadiusPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemDisabledBackgroundColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemDisabledBackgroundColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemDisabledBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemDisabledBackgroundColor, ButtonGroup.DefaultDenaliLightOutlinedItemDisabledBackgroundColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemDisabledBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemDisabledBackgroundColorProperty
            = ActualItemDisabledBackgroundColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemDisabledBorderColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemDisabledBorderColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemDisabledBorderColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemDisabledBorderColor, ButtonGroup.DefaultDenaliLightOutlinedItemDisabledBorderColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemDisabledBorderColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemDisabledBorderColorProperty
            = ActualItemDisabledBorderColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemDisabledTextColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemDisabledTextColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemDisabledTextColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemDisabledTextColor, ButtonGroup.DefaultDenaliLightOutlinedItemDisabledTextColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemDisabledTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemDisabledTextColorProperty
            = ActualItemDisabledTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemHoverBackgroundColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemHoverBackgroundColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemHoverBackgroundColor, ButtonGroup.DefaultDenaliLightOutlinedItemHoverBackgroundColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemHoverBackgroundColorProperty
            = ActualItemHoverBackgroundColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemHoverTextColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemHoverTextColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemHoverTextColor, ButtonGroup.DefaultDenaliLightOutlinedItemHoverTextColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemHoverTextColorProperty
            = ActualItemHoverTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualItemTextColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualItemTextColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedItemTextColor, ButtonGroup.DefaultDenaliLightOutlinedItemTextColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualItemTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualItemTextColorProperty
            = ActualItemTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualSelectedItemBackgroundColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualSelectedItemBackgroundColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualSelectedItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedSelectedItemBackgroundColor, ButtonGroup.DefaultDenaliLightOutlinedSelectedItemBackgroundColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualSelectedItemBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualSelectedItemBackgroundColorProperty
            = ActualSelectedItemBackgroundColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualSelectedItemHoverBackgroundColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualSelectedItemHoverBackgroundColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualSelectedItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor, ButtonGroup.DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualSelectedItemHoverBackgroundColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualSelectedItemHoverBackgroundColorProperty
            = ActualSelectedItemHoverBackgroundColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualSelectedItemHoverTextColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualSelectedItemHoverTextColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualSelectedItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedSelectedItemHoverTextColor, ButtonGroup.DefaultDenaliLightOutlinedSelectedItemHoverTextColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualSelectedItemHoverTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualSelectedItemHoverTextColorProperty
            = ActualSelectedItemHoverTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ActualSelectedItemTextColor property.
        /// </summary>
        static readonly DependencyPropertyKey ActualSelectedItemTextColorPropertyKey
            = Infragistics.DependencyPropertyUtilities.RegisterReadOnly(
                    "ActualSelectedItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                    (ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, ButtonGroup.DefaultMaterialLightOutlinedSelectedItemTextColor, ButtonGroup.DefaultDenaliLightOutlinedSelectedItemTextColor) as Brush),
                    null);

        /// <summary>
        /// Identifies the XamButtonGroup.ActualSelectedItemTextColor dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualSelectedItemTextColorProperty
            = ActualSelectedItemTextColorPropertyKey.DependencyProperty;
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualDensity"/> property.
        /// </summary>
        /// <value>The actual value of the density property. </value>
        /// <seealso cref="ActualDensityProperty"/>
        public ImpControlDisplayDensity ActualDensity
        {
            // Returns the value the implementation last reported. Until the implementation raises
            // an ActualDensity change, or a null or empty name that refreshes everything, this
            // returns the registered default, ControlDisplayDensity.Minimal.
            get
            {
                return (ImpControlDisplayDensity)this.GetValue(XamButtonGroup.ActualDensityProperty);
            }
            // Private because the implementation owns this value; any write needs
            // ActualDensityPropertyKey. The key was registered with a null change callback, so
            // writing it never forwards anything to the implementation, which keeps this property
            // a one-way mirror.
            private set
            {
                this.SetValue(XamButtonGroup.ActualDensityPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of the items. </value>
        /// <seealso cref="ActualItemBackgroundColorProperty"/>
        public Brush ActualItemBackgroundColor
        {
            // Until the implementation reports this property, the value is the default computed
            // once, at type initialization, by ThemeResolver.ResolveBrush from
            // ButtonGroup._initialTheme and two outlined-style default brushes. The 'as Brush' in
            // the registration turns any non-Brush result into null. That single default object is
            // what every instance reads before its implementation supplies a value.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemBackgroundColorProperty);
            }
            // Writes need the private ActualItemBackgroundColorPropertyKey, so outside code can
            // read and bind to this brush but cannot set it. OnImplementation_PropertyChanged
            // writes the key directly rather than through this setter.
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemBackgroundColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemBorderColor"/> property.
        /// </summary>
        /// <value>The border color of the items. </value>
        /// <seealso cref="ActualItemBorderColorProperty"/>
        public Brush ActualItemBorderColor
        {
            // The registered default comes from the outlined-style border defaults whatever
            // DisplayType is chosen later, because it is fixed when the type is initialized; only
            // a report from the implementation replaces it.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemBorderColorProperty);
            }
            // Key-guarded like the other Actual properties; a null brush reported by the
            // implementation is stored as null, since SetValue here passes the implementation's
            // value through unchanged.
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemBorderColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemBorderWidth"/> property.
        /// </summary>
        /// <value>The border width of the items. </value>
        /// <seealso cref="ActualItemBorderWidthProperty"/>
        public double ActualItemBorderWidth
        {
            // A double rather than a Brush, so its registered default comes from
            // ThemeResolver.ResolveDouble and needs no cast; the unboxing cast here is safe
            // because the key was registered with typeof(double), so the stored value is always a
            // double.
            get
            {
                return (double)this.GetValue(XamButtonGroup.ActualItemBorderWidthProperty);
            }
            // The implementation's width is copied in through the key; nothing set on
            // ItemBorderWidth, FlatItemBorderWidth or OutlinedItemBorderWidth lands here directly,
            // only what the implementation then reports.
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemBorderWidthPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemCornerRadius"/> property.
        /// </summary>
        /// <value>The corner radius of the items. </value>
        /// <seealso cref="ActualItemCornerRadiusProperty"/>
        public double ActualItemCornerRadius
        {
            // Holds a single double resolved by the implementation; its registered default comes
            // from ThemeResolver.ResolveDouble with the outlined corner-radius defaults and the
            // same initial theme.
            get
            {
                return (double)this.GetValue(XamButtonGroup.ActualItemCornerRadiusProperty);
            }
            // Only the sync code writes this, through its key, so a template binding to
            // ActualItemCornerRadius follows the implementation rather than any of the three
            // writable corner-radius properties.
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemCornerRadiusPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemDisabledBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of disabled items. </value>
        /// <seealso cref="ActualItemDisabledBackgroundColorProperty"/>
        public Brush ActualItemDisabledBackgroundColor
        {
            // Mirrors the brush the implementation resolves for disabled items; this class stores
            // it separately from the enabled brushes and does not choose between them, whatever
            // IsDisabled holds.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemDisabledBackgroundColorProperty);
            }
            // Written only through its key when the implementation raises
            // 'ActualItemDisabledBackgroundColor' or a null or empty name.
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemDisabledBackgroundColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemDisabledBorderColor"/> property.
        /// </summary>
        /// <value>The border color of disabled items. </value>
        /// <seealso cref="ActualItemDisabledBorderColorProperty"/>
        public Brush ActualItemDisabledBorderColor
        {
            // Same mirror pattern as the other disabled brushes; the registered default is
            // resolved once from the outlined disabled-border defaults.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemDisabledBorderColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemDisabledBorderColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemDisabledTextColor"/> property.
        /// </summary>
        /// <value>The text color of disabled items. </value>
        /// <seealso cref="ActualItemDisabledTextColorProperty"/>
        public Brush ActualItemDisabledTextColor
        {
            // Returns the last reported disabled text brush, or the outlined-style default
            // resolved at type initialization if the implementation has reported nothing yet.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemDisabledTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemDisabledTextColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="ActualItemHoverBackgroundColorProperty"/>
        public Brush ActualItemHoverBackgroundColor
        {
            // Hover state is not tracked in this class; it only stores the brush the
            // implementation resolves for hovered items so a template can bind to it.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemHoverBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemHoverBackgroundColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="ActualItemHoverTextColorProperty"/>
        public Brush ActualItemHoverTextColor
        {
            // Mirrors the hovered-item text brush. Like all Actual values, it changes only when
            // the implementation raises this exact name or a null or empty name, so a stale value
            // persists if the implementation never reports it.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemHoverTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemHoverTextColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of the items. </value>
        /// <seealso cref="ActualItemTextColorProperty"/>
        public Brush ActualItemTextColor
        {
            // The resolved text brush for items in their normal state; the registered default is
            // resolved once from the outlined text-color defaults.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualItemTextColorProperty);
            }
            // Written through ActualItemTextColorPropertyKey from the sync code; this setter and
            // the switch case do the same SetValue on the same key.
            private set
            {
                this.SetValue(XamButtonGroup.ActualItemTextColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualSelectedItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items. </value>
        /// <seealso cref="ActualSelectedItemBackgroundColorProperty"/>
        public Brush ActualSelectedItemBackgroundColor
        {
            // Mirrors the background brush the implementation resolves for selected items; whether
            // an item is selected is decided by SelectedIndices and the implementation, not here.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualSelectedItemBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualSelectedItemBackgroundColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualSelectedItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="ActualSelectedItemHoverBackgroundColorProperty"/>
        public Brush ActualSelectedItemHoverBackgroundColor
        {
            // Mirrors the selected-and-hovered background brush; its default is resolved from the
            // outlined selected-hover defaults when the type is initialized.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualSelectedItemHoverBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualSelectedItemHoverBackgroundColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualSelectedItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="ActualSelectedItemHoverTextColorProperty"/>
        public Brush ActualSelectedItemHoverTextColor
        {
            // Mirrors the text brush for a selected item under the mouse; only a report named
            // 'ActualSelectedItemHoverTextColor', or a full refresh, updates it.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualSelectedItemHoverTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButtonGroup.ActualSelectedItemHoverTextColorPropertyKey, value);
            }
        }
        /// <summary>
        /// Gets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ActualSelectedItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items. </value>
        /// <seealso cref="ActualSelectedItemTextColorProperty"/>
        public Brush ActualSelectedItemTextColor
        {
            // Mirrors the text brush for selected items; until the implementation reports it,
            // readers get the outlined-style default resolved at type initialization.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ActualSelectedItemTextColorProperty);
            }
            // Key-guarded private write; the read-only registration means bindings on this
            // property can only be OneWay or OneTime from the control.
            private set
            {
                this.SetValue(XamButtonGroup.ActualSelectedItemTextColorPropertyKey, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.BaseTheme property.
        /// </summary>
        public static readonly DependencyProperty BaseThemeProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "BaseTheme", typeof(ImpBaseControlTheme), typeof(XamButtonGroup),
                     ImpBaseControlTheme.Default,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Runs after BaseTheme's effective value changes, whether from SetValue,
                         // a binding, a style or SetCurrentValue during sync. SetInnerProperty
                         // marks 'BaseTheme' as the property being forwarded, so when the
                         // implementation raises PropertyChanged for BaseTheme in response,
                         // OnImplementation_PropertyChangedImpl drops it. Notifications raised for
                         // other names during the same call, such as a recomputed Actual brush,
                         // are not dropped and update their read-only properties.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // The property type is the implementation's enum itself, so
                                     // the value is unboxed straight to ImpBaseControlTheme and
                                     // assigned without conversion; c is the same control as d,
                                     // handed back by SetInnerProperty.
                                     c.Implementation.BaseTheme = (ImpBaseControlTheme)v;
                                 }, "BaseTheme");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.BaseTheme"/> property.
        /// </summary>
        /// <value>The theme that will be used as the base for the control. </value>
        /// <seealso cref="BaseThemeProperty"/>
        public ImpBaseControlTheme BaseTheme
        {
            // The getter returns the effective value, so a binding or style setter shows up here
            // as well as a local value; with nothing set it returns BaseControlTheme.Default.
            get
            {
                return (ImpBaseControlTheme)this.GetValue(XamButtonGroup.BaseThemeProperty);
            }
            // SetValue stores a local value, which can replace a one-way binding on BaseTheme;
            // values coming back from the implementation use SetCurrentValue instead so that
            // bindings survive.
            set
            {
                this.SetValue(XamButtonGroup.BaseThemeProperty, value);
            }
        }
        /// <summary>
        /// Gets the buttons shown in the group.
        /// </summary>
        [JsonAPITreatAsCollection]
        public ButtonGroupButtonCollection Buttons
        {
            // Calls WidgetUtilities.ToExternalObject on the implementation's button collection on
            // every read. There is no setter and no dependency property, so Buttons takes no part
            // in the forward-and-echo sync; listeners hear about it only when the implementation
            // raises a 'Buttons' notification.
            get
            {
                // The cast throws InvalidCastException if the helper returns anything other than a
                // ButtonGroupButtonCollection; a null result passes the cast as null.
                return (ButtonGroupButtonCollection)
                        WidgetUtilities.ToExternalObject(
                        this.Implementation.Buttons);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.Density property.
        /// </summary>
        public static readonly DependencyProperty DensityProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "Density", typeof(ImpControlDisplayDensity), typeof(XamButtonGroup),
                     ImpControlDisplayDensity.Minimal,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the requested density; the implementation reports its
                         // resulting density separately as ActualDensity. Only the name 'Density'
                         // is suppressed during this call, so an ActualDensity notification raised
                         // inside the setter still flows back. Example: setting Density marks
                         // 'Density'; a reply named 'Density' is dropped, while a reply named
                         // 'ActualDensity' is copied into the read-only ActualDensity property.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Unboxed directly to the implementation enum, because
                                     // Density is declared with the implementation's
                                     // ControlDisplayDensity type.
                                     c.Implementation.Density = (ImpControlDisplayDensity)v;
                                 }, "Density");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.Density"/> property.
        /// </summary>
        /// <value>The display density of the items in the control. </value>
        /// <seealso cref="DensityProperty"/>
        public ImpControlDisplayDensity Density
        {
            // Returns the requested density, which can differ from ActualDensity; with nothing set
            // it is Minimal, the same as the ActualDensity default.
            get
            {
                return (ImpControlDisplayDensity)this.GetValue(XamButtonGroup.DensityProperty);
            }
            // Setting the value it already holds fires no change callback, so nothing is forwarded
            // in that case.
            set
            {
                this.SetValue(XamButtonGroup.DensityProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.DisplayType property.
        /// </summary>
        public static readonly DependencyProperty DisplayTypeProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "DisplayType", typeof(ButtonGroupDisplayStyle), typeof(XamButtonGroup),
                     ButtonGroupDisplayStyle.Outlined,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // The string 'DisplayType' passed here must match exactly the
                         // PropertyName the implementation raises; if they differed, the echo
                         // would not be recognised, OnImplementation_PropertyChanged would call
                         // SetCurrentValue with the same value, and the cycle would stop only
                         // because the value no longer changes.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // v arrives boxed as the public ButtonGroupDisplayStyle, so
                                     // it is unboxed to that type first and then converted by
                                     // underlying number to the implementation enum. The two enums
                                     // must therefore keep the same numeric value for each member,
                                     // or the implementation receives a different style than the
                                     // one set; the reverse cast in
                                     // OnImplementation_PropertyChanged relies on the same match.
                                     c.Implementation.DisplayType = (ImpButtonGroupDisplayStyle)(ButtonGroupDisplayStyle)v;
                                 }, "DisplayType");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.DisplayType"/> property.
        /// </summary>
        /// <value>The display style of the items in the control. </value>
        /// <seealso cref="DisplayTypeProperty"/>
        public ButtonGroupDisplayStyle DisplayType
        {
            // Returns the public enum; with nothing set it is ButtonGroupDisplayStyle.Outlined,
            // which is also the style whose defaults seed the Actual properties.
            get
            {
                return (ButtonGroupDisplayStyle)this.GetValue(XamButtonGroup.DisplayTypeProperty);
            }
            // Changing the style does not touch the Flat or Outlined brush properties; if the
            // implementation recomputes its Actual values, they arrive through separate
            // notifications.
            set
            {
                this.SetValue(XamButtonGroup.DisplayTypeProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // The default is null and a default does not trigger the change callback,
                         // so the implementation keeps its own starting brush until this is first
                         // set. Assigning a brush forwards that same Brush reference; this code
                         // makes no copy.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // (Brush)v accepts null, so clearing the property forwards
                                     // null rather than throwing.
                                     c.Implementation.FlatItemBackgroundColor = (Brush)v;
                                 }, "FlatItemBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of the items. </value>
        /// <seealso cref="FlatItemBackgroundColorProperty"/>
        public Brush FlatItemBackgroundColor
        {
            // Returns the effective brush, which may come from a local value, a style, a binding,
            // or the implementation's own change copied back with SetCurrentValue.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemBorderColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemBorderColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemBorderColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwarded like every other brush; the Flat, Outlined and plain Item
                         // families are all forwarded unconditionally, and this class never
                         // chooses among them based on DisplayType.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns to the implementation's FlatItemBorderColor; any
                                     // effect on ActualItemBorderColor comes back only if the
                                     // implementation raises that name.
                                     c.Implementation.FlatItemBorderColor = (Brush)v;
                                 }, "FlatItemBorderColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemBorderColor"/> property.
        /// </summary>
        /// <value>The border color of the items. </value>
        /// <seealso cref="FlatItemBorderColorProperty"/>
        public Brush FlatItemBorderColor
        {
            // Null unless set locally, by a style or binding, or reported back by the
            // implementation.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemBorderColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemBorderWidth property.
        /// </summary>
        public static readonly DependencyProperty FlatItemBorderWidthProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemBorderWidth", typeof(double), typeof(XamButtonGroup),
                     double.NaN,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // The NaN default is never forwarded at construction, because defaults do
                         // not fire the callback; the implementation keeps its own width until
                         // this property is first set.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Unboxes a double; setting double.NaN after another value
                                     // forwards NaN itself, and what the implementation makes of
                                     // NaN is decided there, not here.
                                     c.Implementation.FlatItemBorderWidth = (double)v;
                                 }, "FlatItemBorderWidth");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemBorderWidth"/> property.
        /// </summary>
        /// <value>The border width of the items. </value>
        /// <seealso cref="FlatItemBorderWidthProperty"/>
        public double FlatItemBorderWidth
        {
            // Returns double.NaN when nothing has been set and the implementation has not reported
            // a value.
            get
            {
                return (double)this.GetValue(XamButtonGroup.FlatItemBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemBorderWidthProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemCornerRadius property.
        /// </summary>
        public static readonly DependencyProperty FlatItemCornerRadiusProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemCornerRadius", typeof(double), typeof(XamButtonGroup),
                     double.NaN,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // An echo of 'FlatItemCornerRadius' raised while this forward runs is
                         // dropped, so if the implementation replaces the number it was given and
                         // reports it under this same name, this property keeps the requested
                         // number rather than the implementation's.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the unboxed double; the dependency property is
                                     // typed double, so v cannot be another numeric type here.
                                     c.Implementation.FlatItemCornerRadius = (double)v;
                                 }, "FlatItemCornerRadius");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemCornerRadius"/> property.
        /// </summary>
        /// <value>The corner radius of the items. </value>
        /// <seealso cref="FlatItemCornerRadiusProperty"/>
        public double FlatItemCornerRadius
        {
            // NaN when unset; the value actually drawn is exposed separately through
            // ActualItemCornerRadius.
            get
            {
                return (double)this.GetValue(XamButtonGroup.FlatItemCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemCornerRadiusProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemDisabledBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemDisabledBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemDisabledBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // The callback runs after the new value is stored, so reading
                         // FlatItemDisabledBackgroundColor during the forward already returns the
                         // new brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Passes the brush reference on unchanged, including null.
                                     c.Implementation.FlatItemDisabledBackgroundColor = (Brush)v;
                                 }, "FlatItemDisabledBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemDisabledBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of disabled items. </value>
        /// <seealso cref="FlatItemDisabledBackgroundColorProperty"/>
        public Brush FlatItemDisabledBackgroundColor
        {
            // Returns the brush requested for disabled items in the flat family; the resolved one
            // is ActualItemDisabledBackgroundColor.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemDisabledBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemDisabledBorderColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemDisabledBorderColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemDisabledBorderColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // If the implementation setter throws, the exception leaves SetValue to
                         // the caller, but SetInnerProperty's finally block has already restored
                         // the previous marker, so later notifications for this name are not
                         // wrongly dropped.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Forwards the flat disabled-border brush; the implementation
                                     // decides when disabled brushes apply.
                                     c.Implementation.FlatItemDisabledBorderColor = (Brush)v;
                                 }, "FlatItemDisabledBorderColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemDisabledBorderColor"/> property.
        /// </summary>
        /// <value>The border color of disabled items. </value>
        /// <seealso cref="FlatItemDisabledBorderColorProperty"/>
        public Brush FlatItemDisabledBorderColor
        {
            // Like all dependency property access, reading or writing this must happen on the
            // thread that owns the control, or WPF throws InvalidOperationException.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemDisabledBorderColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemDisabledTextColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemDisabledTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemDisabledTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // 'FlatItemDisabledTextColor' is spelled here and in two switch cases of
                         // OnImplementation_PropertyChanged; all three must equal the
                         // implementation's PropertyName for suppression, copying back and event
                         // raising to work for this property.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Null is a valid forwarded value here, as for every Brush
                                     // property in this class.
                                     c.Implementation.FlatItemDisabledTextColor = (Brush)v;
                                 }, "FlatItemDisabledTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemDisabledTextColor"/> property.
        /// </summary>
        /// <value>The text color of disabled items. </value>
        /// <seealso cref="FlatItemDisabledTextColorProperty"/>
        public Brush FlatItemDisabledTextColor
        {
            // Reads the flat disabled text brush as last set here or reported by the
            // implementation.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemDisabledTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemHoverBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemHoverBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Hover brushes are stored and forwarded like any other; hover tracking
                         // itself does not happen in this class.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Hands the flat hover background to the implementation; the
                                     // brush the template should use is published as
                                     // ActualItemHoverBackgroundColor.
                                     c.Implementation.FlatItemHoverBackgroundColor = (Brush)v;
                                 }, "FlatItemHoverBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="FlatItemHoverBackgroundColorProperty"/>
        public Brush FlatItemHoverBackgroundColor
        {
            // Returns null until a value is set or reported, because the registered default is
            // null.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemHoverBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemHoverTextColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemHoverTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // When the implementation itself changes this brush, SetCurrentValue
                         // writes it back; that fires this callback again, but the marker set here
                         // makes the implementation's reply for the same name a no-op, so the
                         // round trip ends.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the flat hover text brush on the implementation.
                                     c.Implementation.FlatItemHoverTextColor = (Brush)v;
                                 }, "FlatItemHoverTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="FlatItemHoverTextColorProperty"/>
        public Brush FlatItemHoverTextColor
        {
            // Effective value, so a style trigger on this property is reflected here and forwarded
            // like a local value.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemHoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatItemTextColor property.
        /// </summary>
        public static readonly DependencyProperty FlatItemTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // A binding on this property keeps working after the implementation
                         // changes it, because the sync path uses SetCurrentValue, which changes
                         // the effective value without replacing the binding.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Forwards the flat text brush for items in their normal
                                     // state.
                                     c.Implementation.FlatItemTextColor = (Brush)v;
                                 }, "FlatItemTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of the items. </value>
        /// <seealso cref="FlatItemTextColorProperty"/>
        public Brush FlatItemTextColor
        {
            // Null when unset; the resolved text brush is ActualItemTextColor.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatItemTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatItemTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatSelectedItemBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty FlatSelectedItemBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatSelectedItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Selection state comes from SelectedIndices and the implementation; this
                         // property only forwards the flat brush for selected items.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the selected background for the flat family; null
                                     // is forwarded unchanged.
                                     c.Implementation.FlatSelectedItemBackgroundColor = (Brush)v;
                                 }, "FlatSelectedItemBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatSelectedItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items. </value>
        /// <seealso cref="FlatSelectedItemBackgroundColorProperty"/>
        public Brush FlatSelectedItemBackgroundColor
        {
            // Returns the requested flat selected background, not the resolved
            // ActualSelectedItemBackgroundColor.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatSelectedItemBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatSelectedItemBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatSelectedItemHoverBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty FlatSelectedItemHoverBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatSelectedItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the flat brush for selected items under the mouse; suppression
                         // covers only 'FlatSelectedItemHoverBackgroundColor', so any Actual
                         // notification raised alongside it still updates.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Passes the Brush reference through; the same brush object
                                     // can be assigned to several of these properties.
                                     c.Implementation.FlatSelectedItemHoverBackgroundColor = (Brush)v;
                                 }, "FlatSelectedItemHoverBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatSelectedItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="FlatSelectedItemHoverBackgroundColorProperty"/>
        public Brush FlatSelectedItemHoverBackgroundColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatSelectedItemHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatSelectedItemHoverBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatSelectedItemHoverTextColor property.
        /// </summary>
        public static readonly DependencyProperty FlatSelectedItemHoverTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatSelectedItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Each of these callbacks goes through the same generic SetInnerProperty
                         // with XamButtonGroup as T, so the setter lambda receives a typed control
                         // and needs no cast of its own.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Forwards the flat text brush for selected, hovered items.
                                     c.Implementation.FlatSelectedItemHoverTextColor = (Brush)v;
                                 }, "FlatSelectedItemHoverTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatSelectedItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="FlatSelectedItemHoverTextColorProperty"/>
        public Brush FlatSelectedItemHoverTextColor
        {
            // Returns the flat selected-hover text brush as last set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatSelectedItemHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatSelectedItemHoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.FlatSelectedItemTextColor property.
        /// </summary>
        public static readonly DependencyProperty FlatSelectedItemTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "FlatSelectedItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwarding is synchronous: the implementation's setter has finished by
                         // the time SetValue on this property returns.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the flat selected text brush.
                                     c.Implementation.FlatSelectedItemTextColor = (Brush)v;
                                 }, "FlatSelectedItemTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.FlatSelectedItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items. </value>
        /// <seealso cref="FlatSelectedItemTextColorProperty"/>
        public Brush FlatSelectedItemTextColor
        {
            // Null unless set or reported; the resolved brush is ActualSelectedItemTextColor.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.FlatSelectedItemTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.FlatSelectedItemTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.IsDisabled property.
        /// </summary>
        public static readonly DependencyProperty IsDisabledProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "IsDisabled", typeof(bool), typeof(XamButtonGroup),
                     false,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards to the implementation only; nothing in this class connects
                         // IsDisabled to the IsEnabled property inherited from Control, so the two
                         // can hold different values.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Unboxes a bool; the property is typed bool, so v is never
                                     // null here.
                                     c.Implementation.IsDisabled = (bool)v;
                                 }, "IsDisabled");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.IsDisabled"/> property.
        /// </summary>
        /// <value>Whether the control is disabled. </value>
        /// <seealso cref="IsDisabledProperty"/>
        public bool IsDisabled
        {
            // False by default; changes made inside the implementation come back through the
            // 'IsDisabled' case of the sync switch.
            get
            {
                return (bool)this.GetValue(XamButtonGroup.IsDisabledProperty);
            }
            // Setting true is forwarded even while IsEnabled stays true, since the two properties
            // are independent in this class.
            set
            {
                this.SetValue(XamButtonGroup.IsDisabledProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.IsMultiSelect property.
        /// </summary>
        public static readonly DependencyProperty IsMultiSelectProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "IsMultiSelect", typeof(bool), typeof(XamButtonGroup),
                     false,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // If the implementation changes SelectedIndices while handling this flag,
                         // that notification is not suppressed, because only 'IsMultiSelect' is
                         // marked, so the new array is copied into SelectedIndicesProperty and
                         // PropertyChanged is raised for it.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Forwards the multi-selection flag; the rules for how many
                                     // indices may be selected live in the implementation.
                                     c.Implementation.IsMultiSelect = (bool)v;
                                 }, "IsMultiSelect");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.IsMultiSelect"/> property.
        /// </summary>
        /// <value>Whether more than one item can be selected at a time. </value>
        /// <seealso cref="IsMultiSelectProperty"/>
        public bool IsMultiSelect
        {
            // False by default.
            get
            {
                return (bool)this.GetValue(XamButtonGroup.IsMultiSelectProperty);
            }
            // Setting the same value again fires no callback and forwards nothing.
            set
            {
                this.SetValue(XamButtonGroup.IsMultiSelectProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty ItemBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // The plain Item family is forwarded exactly like the Flat and Outlined
                         // families; this class keeps no precedence rule among them.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Passes the item background brush to the implementation as
                                     // is.
                                     c.Implementation.ItemBackgroundColor = (Brush)v;
                                 }, "ItemBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of the items. </value>
        /// <seealso cref="ItemBackgroundColorProperty"/>
        public Brush ItemBackgroundColor
        {
            // Returns the requested brush; null when nothing has set it.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemBorderColor property.
        /// </summary>
        public static readonly DependencyProperty ItemBorderColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemBorderColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the item border brush and marks 'ItemBorderColor' so the
                         // implementation's echo is ignored.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the border brush on the implementation.
                                     c.Implementation.ItemBorderColor = (Brush)v;
                                 }, "ItemBorderColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemBorderColor"/> property.
        /// </summary>
        /// <value>The border color of the items. </value>
        /// <seealso cref="ItemBorderColorProperty"/>
        public Brush ItemBorderColor
        {
            // Null unless set locally, by a style or binding, or reported by the implementation.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemBorderColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemBorderWidth property.
        /// </summary>
        public static readonly DependencyProperty ItemBorderWidthProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemBorderWidth", typeof(double), typeof(XamButtonGroup),
                     double.NaN,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Example: setting ItemBorderWidth to 2 runs SetInnerProperty with
                         // 'ItemBorderWidth', then Implementation.ItemBorderWidth = 2.0; a reply
                         // named 'ItemBorderWidth' returns early, while a reply named
                         // 'ActualItemBorderWidth' reaches the switch and updates the read-only
                         // ActualItemBorderWidth.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Unboxes a double; the NaN default reaches the
                                     // implementation only if NaN is assigned explicitly after
                                     // another value.
                                     c.Implementation.ItemBorderWidth = (double)v;
                                 }, "ItemBorderWidth");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemBorderWidth"/> property.
        /// </summary>
        /// <value>The border width of the items. </value>
        /// <seealso cref="ItemBorderWidthProperty"/>
        public double ItemBorderWidth
        {
            // NaN until set or reported.
            get
            {
                return (double)this.GetValue(XamButtonGroup.ItemBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemBorderWidthProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemCornerRadius property.
        /// </summary>
        public static readonly DependencyProperty ItemCornerRadiusProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemCornerRadius", typeof(double), typeof(XamButtonGroup),
                     double.NaN,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the item corner radius; the implementation's resolved radius
                         // comes back as ActualItemCornerRadius.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the unboxed double.
                                     c.Implementation.ItemCornerRadius = (double)v;
                                 }, "ItemCornerRadius");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemCornerRadius"/> property.
        /// </summary>
        /// <value>The corner radius of the items. </value>
        /// <seealso cref="ItemCornerRadiusProperty"/>
        public double ItemCornerRadius
        {
            // Returns NaN when unset.
            get
            {
                return (double)this.GetValue(XamButtonGroup.ItemCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemCornerRadiusProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemDisabledBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty ItemDisabledBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemDisabledBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the disabled background for plain items; whether items are
                         // drawn as disabled is decided by the implementation, using IsDisabled as
                         // forwarded above.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Null forwards as null.
                                     c.Implementation.ItemDisabledBackgroundColor = (Brush)v;
                                 }, "ItemDisabledBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemDisabledBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of disabled items. </value>
        /// <seealso cref="ItemDisabledBackgroundColorProperty"/>
        public Brush ItemDisabledBackgroundColor
        {
            // Returns the requested disabled background brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemDisabledBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemDisabledBorderColor property.
        /// </summary>
        public static readonly DependencyProperty ItemDisabledBorderColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemDisabledBorderColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the disabled border brush for plain items.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the brush reference without copying it.
                                     c.Implementation.ItemDisabledBorderColor = (Brush)v;
                                 }, "ItemDisabledBorderColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemDisabledBorderColor"/> property.
        /// </summary>
        /// <value>The border color of disabled items. </value>
        /// <seealso cref="ItemDisabledBorderColorProperty"/>
        public Brush ItemDisabledBorderColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemDisabledBorderColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemDisabledTextColor property.
        /// </summary>
        public static readonly DependencyProperty ItemDisabledTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemDisabledTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the disabled text brush; an exception from the implementation
                         // propagates out of the SetValue that triggered it.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the disabled text brush on the implementation.
                                     c.Implementation.ItemDisabledTextColor = (Brush)v;
                                 }, "ItemDisabledTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemDisabledTextColor"/> property.
        /// </summary>
        /// <value>The text color of disabled items. </value>
        /// <seealso cref="ItemDisabledTextColorProperty"/>
        public Brush ItemDisabledTextColor
        {
            // Returns the requested disabled text brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemDisabledTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemHoverBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty ItemHoverBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the hover background for plain items; the implementation's
                         // resolved hover brush arrives as ActualItemHoverBackgroundColor.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the hover background.
                                     c.Implementation.ItemHoverBackgroundColor = (Brush)v;
                                 }, "ItemHoverBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="ItemHoverBackgroundColorProperty"/>
        public Brush ItemHoverBackgroundColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemHoverBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemHoverTextColor property.
        /// </summary>
        public static readonly DependencyProperty ItemHoverTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the hover text brush for plain items.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the hover text brush without conversion.
                                     c.Implementation.ItemHoverTextColor = (Brush)v;
                                 }, "ItemHoverTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="ItemHoverTextColorProperty"/>
        public Brush ItemHoverTextColor
        {
            // Returns the requested hover text brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemHoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.ItemTextColor property.
        /// </summary>
        public static readonly DependencyProperty ItemTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "ItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the normal text brush for plain items; a style setter on
                         // ItemTextColor triggers this forward just as a local value does.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the text brush.
                                     c.Implementation.ItemTextColor = (Brush)v;
                                 }, "ItemTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.ItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of the items. </value>
        /// <seealso cref="ItemTextColorProperty"/>
        public Brush ItemTextColor
        {
            // Returns the requested text brush, not the resolved ActualItemTextColor.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.ItemTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.ItemTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.Orientation property.
        /// </summary>
        public static readonly DependencyProperty OrientationProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "Orientation", typeof(ButtonGroupOrientation), typeof(XamButtonGroup),
                     ButtonGroupOrientation.Horizontal,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Default is ButtonGroupOrientation.Horizontal; as with all defaults, it
                         // is not forwarded until the value changes.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Unboxes the public ButtonGroupOrientation first and then
                                     // converts by underlying number to the implementation's
                                     // orientation enum, so both enums must use the same numbers
                                     // for the same directions; the sync code converts back the
                                     // same way.
                                     c.Implementation.Orientation = (ImpButtonGroupOrientation)(ButtonGroupOrientation)v;
                                 }, "Orientation");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.Orientation"/> property.
        /// </summary>
        /// <value>The direction in which the items are arranged. </value>
        /// <seealso cref="OrientationProperty"/>
        public ButtonGroupOrientation Orientation
        {
            // Returns the public enum; the implementation's value is converted back to it when the
            // implementation reports 'Orientation'.
            get
            {
                return (ButtonGroupOrientation)this.GetValue(XamButtonGroup.OrientationProperty);
            }
            // A local value set here forwards at once; there is no deferral until layout.
            set
            {
                this.SetValue(XamButtonGroup.OrientationProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined-family background brush; the Actual defaults come
                         // from outlined-style values, but this brush only replaces them once the
                         // implementation reports new Actual values.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the outlined background on the implementation.
                                     c.Implementation.OutlinedItemBackgroundColor = (Brush)v;
                                 }, "OutlinedItemBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of the items. </value>
        /// <seealso cref="OutlinedItemBackgroundColorProperty"/>
        public Brush OutlinedItemBackgroundColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemBorderColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemBorderColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemBorderColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined border brush, marking 'OutlinedItemBorderColor'
                         // for the duration of the call.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the brush reference unchanged.
                                     c.Implementation.OutlinedItemBorderColor = (Brush)v;
                                 }, "OutlinedItemBorderColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemBorderColor"/> property.
        /// </summary>
        /// <value>The border color of the items. </value>
        /// <seealso cref="OutlinedItemBorderColorProperty"/>
        public Brush OutlinedItemBorderColor
        {
            // Returns the requested outlined border brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemBorderColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemBorderWidth property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemBorderWidthProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemBorderWidth", typeof(double), typeof(XamButtonGroup),
                     double.NaN,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // NaN default is not forwarded; the outlined border width the
                         // implementation starts with stays until this is set.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the unboxed double.
                                     c.Implementation.OutlinedItemBorderWidth = (double)v;
                                 }, "OutlinedItemBorderWidth");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemBorderWidth"/> property.
        /// </summary>
        /// <value>The border width of the items. </value>
        /// <seealso cref="OutlinedItemBorderWidthProperty"/>
        public double OutlinedItemBorderWidth
        {
            // NaN until set or reported.
            get
            {
                return (double)this.GetValue(XamButtonGroup.OutlinedItemBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemBorderWidthProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemCornerRadius property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemCornerRadiusProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemCornerRadius", typeof(double), typeof(XamButtonGroup),
                     double.NaN,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined corner radius; a same-name adjustment by the
                         // implementation during this call is dropped along with the echo.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the unboxed double.
                                     c.Implementation.OutlinedItemCornerRadius = (double)v;
                                 }, "OutlinedItemCornerRadius");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemCornerRadius"/> property.
        /// </summary>
        /// <value>The corner radius of the items. </value>
        /// <seealso cref="OutlinedItemCornerRadiusProperty"/>
        public double OutlinedItemCornerRadius
        {
            // Returns NaN when unset.
            get
            {
                return (double)this.GetValue(XamButtonGroup.OutlinedItemCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemCornerRadiusProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemDisabledBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemDisabledBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemDisabledBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined disabled background brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Null forwards as null.
                                     c.Implementation.OutlinedItemDisabledBackgroundColor = (Brush)v;
                                 }, "OutlinedItemDisabledBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemDisabledBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of disabled items. </value>
        /// <seealso cref="OutlinedItemDisabledBackgroundColorProperty"/>
        public Brush OutlinedItemDisabledBackgroundColor
        {
            // Returns the requested outlined disabled background.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemDisabledBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemDisabledBorderColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemDisabledBorderColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemDisabledBorderColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined disabled border brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the brush reference unchanged.
                                     c.Implementation.OutlinedItemDisabledBorderColor = (Brush)v;
                                 }, "OutlinedItemDisabledBorderColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemDisabledBorderColor"/> property.
        /// </summary>
        /// <value>The border color of disabled items. </value>
        /// <seealso cref="OutlinedItemDisabledBorderColorProperty"/>
        public Brush OutlinedItemDisabledBorderColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemDisabledBorderColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemDisabledTextColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemDisabledTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemDisabledTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined disabled text brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the disabled text brush.
                                     c.Implementation.OutlinedItemDisabledTextColor = (Brush)v;
                                 }, "OutlinedItemDisabledTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemDisabledTextColor"/> property.
        /// </summary>
        /// <value>The text color of disabled items. </value>
        /// <seealso cref="OutlinedItemDisabledTextColorProperty"/>
        public Brush OutlinedItemDisabledTextColor
        {
            // Returns the requested outlined disabled text brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemDisabledTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemHoverBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemHoverBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined hover background brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the hover background.
                                     c.Implementation.OutlinedItemHoverBackgroundColor = (Brush)v;
                                 }, "OutlinedItemHoverBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="OutlinedItemHoverBackgroundColorProperty"/>
        public Brush OutlinedItemHoverBackgroundColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemHoverBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemHoverTextColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemHoverTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined hover text brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the hover text brush.
                                     c.Implementation.OutlinedItemHoverTextColor = (Brush)v;
                                 }, "OutlinedItemHoverTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of items when they are hovered over with the mouse. </value>
        /// <seealso cref="OutlinedItemHoverTextColorProperty"/>
        public Brush OutlinedItemHoverTextColor
        {
            // Returns the requested outlined hover text brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemHoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedItemTextColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedItemTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined text brush for items in their normal state.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the text brush.
                                     c.Implementation.OutlinedItemTextColor = (Brush)v;
                                 }, "OutlinedItemTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of the items. </value>
        /// <seealso cref="OutlinedItemTextColorProperty"/>
        public Brush OutlinedItemTextColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedItemTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedItemTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedSelectedItemBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedSelectedItemBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedSelectedItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined selected background brush; the selected Actual
                         // brushes change only if the implementation reports them.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the selected background.
                                     c.Implementation.OutlinedSelectedItemBackgroundColor = (Brush)v;
                                 }, "OutlinedSelectedItemBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedSelectedItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items. </value>
        /// <seealso cref="OutlinedSelectedItemBackgroundColorProperty"/>
        public Brush OutlinedSelectedItemBackgroundColor
        {
            // Returns the requested outlined selected background.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedSelectedItemBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedSelectedItemHoverBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedSelectedItemHoverBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedSelectedItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined selected-hover background brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the brush reference unchanged.
                                     c.Implementation.OutlinedSelectedItemHoverBackgroundColor = (Brush)v;
                                 }, "OutlinedSelectedItemHoverBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedSelectedItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="OutlinedSelectedItemHoverBackgroundColorProperty"/>
        public Brush OutlinedSelectedItemHoverBackgroundColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedSelectedItemHoverBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedSelectedItemHoverTextColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedSelectedItemHoverTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedSelectedItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined selected-hover text brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the text brush.
                                     c.Implementation.OutlinedSelectedItemHoverTextColor = (Brush)v;
                                 }, "OutlinedSelectedItemHoverTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedSelectedItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="OutlinedSelectedItemHoverTextColorProperty"/>
        public Brush OutlinedSelectedItemHoverTextColor
        {
            // Returns the requested brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedSelectedItemHoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.OutlinedSelectedItemTextColor property.
        /// </summary>
        public static readonly DependencyProperty OutlinedSelectedItemTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "OutlinedSelectedItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the outlined selected text brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the selected text brush.
                                     c.Implementation.OutlinedSelectedItemTextColor = (Brush)v;
                                 }, "OutlinedSelectedItemTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.OutlinedSelectedItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items. </value>
        /// <seealso cref="OutlinedSelectedItemTextColorProperty"/>
        public Brush OutlinedSelectedItemTextColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.OutlinedSelectedItemTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.SelectedIndices property.
        /// </summary>
        public static readonly DependencyProperty SelectedIndicesProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "SelectedIndices", typeof(int[]), typeof(XamButtonGroup),
                     new int[0],
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Forwards the array reference itself. Because arrays compare
                                     // by reference, assigning a new array with equal contents
                                     // still fires this callback, while editing elements of the
                                     // current array in place fires none, so nothing is forwarded
                                     // in that case.
                                     c.Implementation.SelectedIndices = (int[])v;
                                 }, "SelectedIndices");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.SelectedIndices"/> property.
        /// </summary>
        /// <value>The indices of the selected items. </value>
        /// <seealso cref="SelectedIndicesProperty"/>
        public int[] SelectedIndices
        {
            // Without a local value, every instance returns the same empty array created once as
            // the registration default; its length is 0, so it cannot be written into, and an
            // empty selection reads as Length 0 rather than null unless null is assigned.
            get
            {
                return (int[])this.GetValue(XamButtonGroup.SelectedIndicesProperty);
            }
            // Null is accepted and forwarded as null; the implementation decides what a null
            // selection means.
            set
            {
                this.SetValue(XamButtonGroup.SelectedIndicesProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.SelectedItemBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty SelectedItemBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "SelectedItemBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the selected background brush for the plain family, alongside
                         // but independent of the Flat and Outlined selected brushes.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the selected background.
                                     c.Implementation.SelectedItemBackgroundColor = (Brush)v;
                                 }, "SelectedItemBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.SelectedItemBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items. </value>
        /// <seealso cref="SelectedItemBackgroundColorProperty"/>
        public Brush SelectedItemBackgroundColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.SelectedItemBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.SelectedItemBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.SelectedItemHoverBackgroundColor property.
        /// </summary>
        public static readonly DependencyProperty SelectedItemHoverBackgroundColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "SelectedItemHoverBackgroundColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the selected-hover background brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the brush reference unchanged.
                                     c.Implementation.SelectedItemHoverBackgroundColor = (Brush)v;
                                 }, "SelectedItemHoverBackgroundColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.SelectedItemHoverBackgroundColor"/> property.
        /// </summary>
        /// <value>The background color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="SelectedItemHoverBackgroundColorProperty"/>
        public Brush SelectedItemHoverBackgroundColor
        {
            // Returns the requested brush.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.SelectedItemHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.SelectedItemHoverBackgroundColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.SelectedItemHoverTextColor property.
        /// </summary>
        public static readonly DependencyProperty SelectedItemHoverTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "SelectedItemHoverTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the selected-hover text brush.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the text brush.
                                     c.Implementation.SelectedItemHoverTextColor = (Brush)v;
                                 }, "SelectedItemHoverTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.SelectedItemHoverTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items when they are hovered over with the mouse. </value>
        /// <seealso cref="SelectedItemHoverTextColorProperty"/>
        public Brush SelectedItemHoverTextColor
        {
            // Null unless set or reported.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.SelectedItemHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.SelectedItemHoverTextColorProperty, value);
            }
        }
        /// <summary>
        /// The DependencyProperty for the XamButtonGroup.SelectedItemTextColor property.
        /// </summary>
        public static readonly DependencyProperty SelectedItemTextColorProperty
            = Infragistics.DependencyPropertyUtilities.Register(
                    "SelectedItemTextColor", typeof(Brush), typeof(XamButtonGroup),
                     null,
                     delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                     {
                         // Forwards the selected text brush; like every writable property here,
                         // the name string must match the implementation's notification name.
                         XamButtonGroup.SetInnerProperty((XamButtonGroup)d, e.NewValue,
                                 (c, v) =>
                                 {
                                     // Assigns the selected text brush.
                                     c.Implementation.SelectedItemTextColor = (Brush)v;
                                 }, "SelectedItemTextColor");
                     }
                 );


        /// <summary>
        /// Gets or sets the value of the <see cref="Infragistics.Controls.Inputs.XamButtonGroup.SelectedItemTextColor"/> property.
        /// </summary>
        /// <value>The text color of selected items. </value>
        /// <seealso cref="SelectedItemTextColorProperty"/>
        public Brush SelectedItemTextColor
        {
            // Returns the requested brush, not ActualSelectedItemTextColor.
            get
            {
                return (Brush)this.GetValue(XamButtonGroup.SelectedItemTextColorProperty);
            }
            set
            {
                this.SetValue(XamButtonGroup.SelectedItemTextColorProperty, value);
            }
        }

        /// <summary>
        /// Set once by the constructor and never replaced, so every forwarded property, the Buttons
        /// collection and the container Grid belong to this one ButtonGroup for the control's
        /// lifetime.
        /// </summary>
        internal readonly ButtonGroup _implementation;

        /// <summary>
        /// Name of the property SetInnerProperty is currently pushing into the implementation, or
        /// null when no forward is in progress; OnImplementation_PropertyChangedImpl compares
        /// incoming notification names against it to drop echoes.
        /// </summary>
        protected string _innerPropertyBeingSet;

        /// <summary>
        /// Gets the object that provides the implementation for this control.
        /// </summary>
        internal ButtonGroup Implementation
        {
            // The dependency property callbacks reach the wrapped object through this getter as
            // c.Implementation.
            get
            {
                return this._implementation;
            }
        }

        /// <summary>
        /// Explicit interface member, so callers need an IWidgetExternalObject reference to see it;
        /// it returns the same ButtonGroup as Implementation.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get
            {
                return this.Implementation;
            }
        }

        /// <summary>
        /// Initializes a new <see cref="XamButtonGroup"/>
        /// </summary>
        public XamButtonGroup()
            : this(new ButtonGroup())
        {
        }

        /// <summary>
        /// Creates a new instance of the class.
        /// </summary>
        /// <param name="impl">The object that provides implementation for the new instance.</param>
        internal XamButtonGroup(
                 ButtonGroup impl
            )
        {
            // Stored first because the subscription and OnCreateImplementation below both go
            // through Implementation.
            this._implementation = impl;
            // Back-reference from the implementation to this wrapper, set before the event
            // subscription so the pair is linked by the time any notification reaches this
            // control's handler.
            this._implementation.ExternalObject = this;
            // ButtonGroup converts implicitly, so it implements INotifyPropertyChanged; this
            // subscription is what carries implementation-side changes back into the dependency
            // properties.
            INotifyPropertyChanged notifier = this._implementation;
            // The subscription is made only when the reference is non-null.
            if (notifier != null)
            {
                // Routes every implementation notification through the echo filter before the sync
                // switch.
                notifier.PropertyChanged += new PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
            }
            // Runs last, so the style key, size handler and container Grid are set up on an
            // already linked pair.
            this.OnCreateImplementation();
        }

        /// <summary>
        /// Delegates to the implementation, so the exported model reflects its state, including
        /// values forwarded from the dependency properties.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            // Returns whatever string the implementation produces; the wrapper adds nothing.
            return this.Implementation.ExportSerializedVisualModel();
        }

        /// <summary>
        /// Returns the implementation's visual model export object unchanged.
        /// </summary>
        public Infragistics.Controls.Inputs.ExportData.ButtonGroupVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }

        /// <summary>
        /// Passed straight through; nothing in this class calls it or OnDetachedFromUI itself.
        /// </summary>
        public void OnAttachedToUI()
        {
            this.Implementation.OnAttachedToUI();
        }

        /// <summary>
        /// Sets up the WPF side of the control once the implementation is linked; called only from
        /// the constructor.
        /// </summary>
        private void OnCreateImplementation()
        {
            // Makes WPF look up the default style keyed by XamButtonGroup, the style that normally
            // supplies the template OnApplyTemplate searches for PART_CONTENT.
            this.DefaultStyleKey = typeof(XamButtonGroup);
            // The handler attached here has an empty body, so it does nothing on resize.
            this.SizeChanged += new System.Windows.SizeChangedEventHandler(XamButtonGroup_SizeChanged);

            // The Grid exists before any template is applied, so the implementation gets its
            // container immediately; OnApplyTemplate later only moves this same Grid into the
            // template's part.
            this._contentGrid = new Grid();
            // Gives the implementation the Grid to place its content in; the public
            // ProvideContainer can pass another container later.
            this.Implementation.ProvideContainer(this._contentGrid);
        }

        /// <summary>
        /// Passed straight through to the implementation.
        /// </summary>
        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }

        /// <summary>
        /// Fires when the internal object sets a value.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // If the property being set is one that we were working with then
            // we need to ignore the event.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
                return;

            // Reached for every name except the one currently being forwarded, including null and
            // empty names.
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Central sync point for changes that start in the implementation. A specific name copies
        /// just that value onto its dependency property and then raises PropertyChanged for it; a
        /// null or empty name copies every value and raises PropertyChanged with an empty name.
        /// Read-only Actual properties are written with SetValue through their keys; writable ones
        /// use SetCurrentValue so bindings and value sources are kept.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // based on the name of the property that was updated
            // we will try to push the value onto the correct exposed instance.
            if (!string.IsNullOrEmpty(propertyName))
            {
                // Copies the value for one known name; names with no case here copy nothing.
                switch (propertyName)
                {
                    // Actual properties are read-only, so they are written through their private
                    // keys; their null change callbacks mean the write does not go back to the
                    // implementation.
                    case "ActualDensity":
                        // Example: the implementation raises 'ActualDensity' after a Density
                        // forward; this case reads Implementation.ActualDensity and stores it, and
                        // the second switch then raises PropertyChanged('ActualDensity').
                        this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
                        break;
                    case "ActualItemBackgroundColor":
                        this.SetValue(ActualItemBackgroundColorPropertyKey, this.Implementation.ActualItemBackgroundColor);
                        break;
                    case "ActualItemBorderColor":
                        this.SetValue(ActualItemBorderColorPropertyKey, this.Implementation.ActualItemBorderColor);
                        break;
                    case "ActualItemBorderWidth":
                        this.SetValue(ActualItemBorderWidthPropertyKey, this.Implementation.ActualItemBorderWidth);
                        break;
                    case "ActualItemCornerRadius":
                        this.SetValue(ActualItemCornerRadiusPropertyKey, this.Implementation.ActualItemCornerRadius);
                        break;
                    case "ActualItemDisabledBackgroundColor":
                        this.SetValue(ActualItemDisabledBackgroundColorPropertyKey, this.Implementation.ActualItemDisabledBackgroundColor);
                        break;
                    case "ActualItemDisabledBorderColor":
                        this.SetValue(ActualItemDisabledBorderColorPropertyKey, this.Implementation.ActualItemDisabledBorderColor);
                        break;
                    case "ActualItemDisabledTextColor":
                        this.SetValue(ActualItemDisabledTextColorPropertyKey, this.Implementation.ActualItemDisabledTextColor);
                        break;
                    case "ActualItemHoverBackgroundColor":
                        this.SetValue(ActualItemHoverBackgroundColorPropertyKey, this.Implementation.ActualItemHoverBackgroundColor);
                        break;
                    case "ActualItemHoverTextColor":
                        this.SetValue(ActualItemHoverTextColorPropertyKey, this.Implementation.ActualItemHoverTextColor);
                        break;
                    case "ActualItemTextColor":
                        this.SetValue(ActualItemTextColorPropertyKey, this.Implementation.ActualItemTextColor);
                        break;
                    case "ActualSelectedItemBackgroundColor":
                        this.SetValue(ActualSelectedItemBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemBackgroundColor);
                        break;
                    case "ActualSelectedItemHoverBackgroundColor":
                        this.SetValue(ActualSelectedItemHoverBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemHoverBackgroundColor);
                        break;
                    case "ActualSelectedItemHoverTextColor":
                        this.SetValue(ActualSelectedItemHoverTextColorPropertyKey, this.Implementation.ActualSelectedItemHoverTextColor);
                        break;
                    case "ActualSelectedItemTextColor":
                        this.SetValue(ActualSelectedItemTextColorPropertyKey, this.Implementation.ActualSelectedItemTextColor);
                        break;
                    // From here on the writable properties are refreshed with SetCurrentValue.
                    case "BaseTheme":
                        // SetCurrentValue changes the effective value while leaving a binding or
                        // local value source in place; if the value differs, BaseTheme's change
                        // callback fires and forwards the same value back under suppression,
                        // ending the round trip.
                        this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "Density":
                        this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                        break;
                    // Requires the reverse enum conversion.
                    case "DisplayType":
                        // Converts the implementation's style back to the public enum by
                        // underlying number, the mirror of the cast in DisplayType's change
                        // callback.
                        this.SetCurrentValue(DisplayTypeProperty, (ButtonGroupDisplayStyle)this.Implementation.DisplayType);
                        break;
                    case "FlatItemBackgroundColor":
                        this.SetCurrentValue(FlatItemBackgroundColorProperty, this.Implementation.FlatItemBackgroundColor);
                        break;
                    case "FlatItemBorderColor":
                        this.SetCurrentValue(FlatItemBorderColorProperty, this.Implementation.FlatItemBorderColor);
                        break;
                    case "FlatItemBorderWidth":
                        this.SetCurrentValue(FlatItemBorderWidthProperty, this.Implementation.FlatItemBorderWidth);
                        break;
                    case "FlatItemCornerRadius":
                        this.SetCurrentValue(FlatItemCornerRadiusProperty, this.Implementation.FlatItemCornerRadius);
                        break;
                    case "FlatItemDisabledBackgroundColor":
                        this.SetCurrentValue(FlatItemDisabledBackgroundColorProperty, this.Implementation.FlatItemDisabledBackgroundColor);
                        break;
                    case "FlatItemDisabledBorderColor":
                        this.SetCurrentValue(FlatItemDisabledBorderColorProperty, this.Implementation.FlatItemDisabledBorderColor);
                        break;
                    case "FlatItemDisabledTextColor":
                        this.SetCurrentValue(FlatItemDisabledTextColorProperty, this.Implementation.FlatItemDisabledTextColor);
                        break;
                    case "FlatItemHoverBackgroundColor":
                        this.SetCurrentValue(FlatItemHoverBackgroundColorProperty, this.Implementation.FlatItemHoverBackgroundColor);
                        break;
                    case "FlatItemHoverTextColor":
                        this.SetCurrentValue(FlatItemHoverTextColorProperty, this.Implementation.FlatItemHoverTextColor);
                        break;
                    case "FlatItemTextColor":
                        this.SetCurrentValue(FlatItemTextColorProperty, this.Implementation.FlatItemTextColor);
                        break;
                    case "FlatSelectedItemBackgroundColor":
                        this.SetCurrentValue(FlatSelectedItemBackgroundColorProperty, this.Implementation.FlatSelectedItemBackgroundColor);
                        break;
                    case "FlatSelectedItemHoverBackgroundColor":
                        this.SetCurrentValue(FlatSelectedItemHoverBackgroundColorProperty, this.Implementation.FlatSelectedItemHoverBackgroundColor);
                        break;
                    case "FlatSelectedItemHoverTextColor":
                        this.SetCurrentValue(FlatSelectedItemHoverTextColorProperty, this.Implementation.FlatSelectedItemHoverTextColor);
                        break;
                    case "FlatSelectedItemTextColor":
                        this.SetCurrentValue(FlatSelectedItemTextColorProperty, this.Implementation.FlatSelectedItemTextColor);
                        break;
                    // Sync for the disabled flag.
                    case "IsDisabled":
                        // Writes the implementation's flag without touching IsEnabled.
                        this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "IsMultiSelect":
                        this.SetCurrentValue(IsMultiSelectProperty, this.Implementation.IsMultiSelect);
                        break;
                    case "ItemBackgroundColor":
                        this.SetCurrentValue(ItemBackgroundColorProperty, this.Implementation.ItemBackgroundColor);
                        break;
                    case "ItemBorderColor":
                        this.SetCurrentValue(ItemBorderColorProperty, this.Implementation.ItemBorderColor);
                        break;
                    case "ItemBorderWidth":
                        this.SetCurrentValue(ItemBorderWidthProperty, this.Implementation.ItemBorderWidth);
                        break;
                    case "ItemCornerRadius":
                        this.SetCurrentValue(ItemCornerRadiusProperty, this.Implementation.ItemCornerRadius);
                        break;
                    case "ItemDisabledBackgroundColor":
                        this.SetCurrentValue(ItemDisabledBackgroundColorProperty, this.Implementation.ItemDisabledBackgroundColor);
                        break;
                    case "ItemDisabledBorderColor":
                        this.SetCurrentValue(ItemDisabledBorderColorProperty, this.Implementation.ItemDisabledBorderColor);
                        break;
                    case "ItemDisabledTextColor":
                        this.SetCurrentValue(ItemDisabledTextColorProperty, this.Implementation.ItemDisabledTextColor);
                        break;
                    case "ItemHoverBackgroundColor":
                        this.SetCurrentValue(ItemHoverBackgroundColorProperty, this.Implementation.ItemHoverBackgroundColor);
                        break;
                    case "ItemHoverTextColor":
                        this.SetCurrentValue(ItemHoverTextColorProperty, this.Implementation.ItemHoverTextColor);
                        break;
                    case "ItemTextColor":
                        this.SetCurrentValue(ItemTextColorProperty, this.Implementation.ItemTextColor);
                        break;
                    // Sync for the orientation.
                    case "Orientation":
                        // Converts the implementation's orientation back to the public enum by
                        // underlying number.
                        this.SetCurrentValue(OrientationProperty, (ButtonGroupOrientation)this.Implementation.Orientation);
                        break;
                    case "OutlinedItemBackgroundColor":
                        this.SetCurrentValue(OutlinedItemBackgroundColorProperty, this.Implementation.OutlinedItemBackgroundColor);
                        break;
                    case "OutlinedItemBorderColor":
                        this.SetCurrentValue(OutlinedItemBorderColorProperty, this.Implementation.OutlinedItemBorderColor);
                        break;
                    case "OutlinedItemBorderWidth":
                        this.SetCurrentValue(OutlinedItemBorderWidthProperty, this.Implementation.OutlinedItemBorderWidth);
                        break;
                    case "OutlinedItemCornerRadius":
                        this.SetCurrentValue(OutlinedItemCornerRadiusProperty, this.Implementation.OutlinedItemCornerRadius);
                        break;
                    case "OutlinedItemDisabledBackgroundColor":
                        this.SetCurrentValue(OutlinedItemDisabledBackgroundColorProperty, this.Implementation.OutlinedItemDisabledBackgroundColor);
                        break;
                    case "OutlinedItemDisabledBorderColor":
                        this.SetCurrentValue(OutlinedItemDisabledBorderColorProperty, this.Implementation.OutlinedItemDisabledBorderColor);
                        break;
                    case "OutlinedItemDisabledTextColor":
                        this.SetCurrentValue(OutlinedItemDisabledTextColorProperty, this.Implementation.OutlinedItemDisabledTextColor);
                        break;
                    case "OutlinedItemHoverBackgroundColor":
                        this.SetCurrentValue(OutlinedItemHoverBackgroundColorProperty, this.Implementation.OutlinedItemHoverBackgroundColor);
                        break;
                    case "OutlinedItemHoverTextColor":
                        this.SetCurrentValue(OutlinedItemHoverTextColorProperty, this.Implementation.OutlinedItemHoverTextColor);
                        break;
                    case "OutlinedItemTextColor":
                        this.SetCurrentValue(OutlinedItemTextColorProperty, this.Implementation.OutlinedItemTextColor);
                        break;
                    case "OutlinedSelectedItemBackgroundColor":
                        this.SetCurrentValue(OutlinedSelectedItemBackgroundColorProperty, this.Implementation.OutlinedSelectedItemBackgroundColor);
                        break;
                    case "OutlinedSelectedItemHoverBackgroundColor":
                        this.SetCurrentValue(OutlinedSelectedItemHoverBackgroundColorProperty, this.Implementation.OutlinedSelectedItemHoverBackgroundColor);
                        break;
                    case "OutlinedSelectedItemHoverTextColor":
                        this.SetCurrentValue(OutlinedSelectedItemHoverTextColorProperty, this.Implementation.OutlinedSelectedItemHoverTextColor);
                        break;
                    case "OutlinedSelectedItemTextColor":
                        this.SetCurrentValue(OutlinedSelectedItemTextColorProperty, this.Implementation.OutlinedSelectedItemTextColor);
                        break;
                    // Sync for the selection.
                    case "SelectedIndices":
                        // Stores whatever array the implementation getter returns, without copying
                        // it; a new reference fires the change callback, which forwards that same
                        // array straight back under suppression.
                        this.SetCurrentValue(SelectedIndicesProperty, this.Implementation.SelectedIndices);
                        break;
                    case "SelectedItemBackgroundColor":
                        this.SetCurrentValue(SelectedItemBackgroundColorProperty, this.Implementation.SelectedItemBackgroundColor);
                        break;
                    case "SelectedItemHoverBackgroundColor":
                        this.SetCurrentValue(SelectedItemHoverBackgroundColorProperty, this.Implementation.SelectedItemHoverBackgroundColor);
                        break;
                    case "SelectedItemHoverTextColor":
                        this.SetCurrentValue(SelectedItemHoverTextColorProperty, this.Implementation.SelectedItemHoverTextColor);
                        break;
                    case "SelectedItemTextColor":
                        this.SetCurrentValue(SelectedItemTextColorProperty, this.Implementation.SelectedItemTextColor);
                        break;
                }
            }
            else
            {
                // Reached for null or empty names, which by the INotifyPropertyChanged convention
                // mean any property may have changed; every mirrored value is re-read, Actual ones
                // through their keys.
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
                // Writable properties are refreshed with SetCurrentValue; each one whose value
                // actually changes fires its callback and is forwarded back to the implementation
                // with the same value.
                this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(DisplayTypeProperty, (ButtonGroupDisplayStyle)this.Implementation.DisplayType);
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
                this.SetCurrentValue(OrientationProperty, (ButtonGroupOrientation)this.Implementation.Orientation);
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
                // The selection array is refreshed by reference like the single-name case.
                this.SetCurrentValue(SelectedIndicesProperty, this.Implementation.SelectedIndices);
                this.SetCurrentValue(SelectedItemBackgroundColorProperty, this.Implementation.SelectedItemBackgroundColor);
                this.SetCurrentValue(SelectedItemHoverBackgroundColorProperty, this.Implementation.SelectedItemHoverBackgroundColor);
                this.SetCurrentValue(SelectedItemHoverTextColorProperty, this.Implementation.SelectedItemHoverTextColor);
                this.SetCurrentValue(SelectedItemTextColorProperty, this.Implementation.SelectedItemTextColor);
                // An empty name tells listeners that every property may have changed, so one event
                // covers the whole refresh.
                this.OnPropertyChanged("");
                // Returns so the second switch, which needs a specific name, is skipped.
                return;
            }
            // raise the changed event, but only for properties whose value we handle locally
            switch (propertyName)
            {
                // Runs after the value copy for a specific name. Only names listed here raise this
                // control's PropertyChanged; a name with no case in either switch copies nothing
                // and raises nothing, so it is ignored.
                case "ActualDensity":
                case "ActualItemBackgroundColor":
                case "ActualItemBorderColor":
                case "ActualItemBorderWidth":
                case "ActualItemCornerRadius":
                case "ActualItemDisabledBackgroundColor":
                case "ActualItemDisabledBorderColor":
                case "ActualItemDisabledTextColor":
                case "ActualItemHoverBackgroundColor":
                case "ActualItemHoverTextColor":
                case "ActualItemTextColor":
                case "ActualSelectedItemBackgroundColor":
                case "ActualSelectedItemHoverBackgroundColor":
                case "ActualSelectedItemHoverTextColor":
                case "ActualSelectedItemTextColor":
                case "BaseTheme":
                // Buttons has no dependency property and no case in the copy switch, so this
                // notification is the only signal a listener gets that the collection changed.
                case "Buttons":
                case "Density":
                case "DisplayType":
                case "FlatItemBackgroundColor":
                case "FlatItemBorderColor":
                case "FlatItemBorderWidth":
                case "FlatItemCornerRadius":
                case "FlatItemDisabledBackgroundColor":
                case "FlatItemDisabledBorderColor":
                case "FlatItemDisabledTextColor":
                case "FlatItemHoverBackgroundColor":
                case "FlatItemHoverTextColor":
                case "FlatItemTextColor":
                case "FlatSelectedItemBackgroundColor":
                case "FlatSelectedItemHoverBackgroundColor":
                case "FlatSelectedItemHoverTextColor":
                case "FlatSelectedItemTextColor":
                case "IsDisabled":
                case "IsMultiSelect":
                case "ItemBackgroundColor":
                case "ItemBorderColor":
                case "ItemBorderWidth":
                case "ItemCornerRadius":
                case "ItemDisabledBackgroundColor":
                case "ItemDisabledBorderColor":
                case "ItemDisabledTextColor":
                case "ItemHoverBackgroundColor":
                case "ItemHoverTextColor":
                case "ItemTextColor":
                case "Orientation":
                case "OutlinedItemBackgroundColor":
                case "OutlinedItemBorderColor":
                case "OutlinedItemBorderWidth":
                case "OutlinedItemCornerRadius":
                case "OutlinedItemDisabledBackgroundColor":
                case "OutlinedItemDisabledBorderColor":
                case "OutlinedItemDisabledTextColor":
                case "OutlinedItemHoverBackgroundColor":
                case "OutlinedItemHoverTextColor":
                case "OutlinedItemTextColor":
                case "OutlinedSelectedItemBackgroundColor":
                case "OutlinedSelectedItemHoverBackgroundColor":
                case "OutlinedSelectedItemHoverTextColor":
                case "OutlinedSelectedItemTextColor":
                case "SelectedIndices":
                case "SelectedItemBackgroundColor":
                case "SelectedItemHoverBackgroundColor":
                case "SelectedItemHoverTextColor":
                case "SelectedItemTextColor":
                    // Raised after the dependency property has been updated, so a handler reading
                    // the CLR property sees the new value.
                    this.OnPropertyChanged(propertyName);
                    break;
            }
        }

        /// <summary>
        /// Called to set the insert point for this control.
        /// </summary>
        /// <param name="container">
        /// The Panel instance that controls will be placed into. Must be of type System.Windows.Controls.Panel.</param>
        public void ProvideContainer(object container)
        {
            // Hands a container to the implementation; the Grid created in OnCreateImplementation
            // is still what OnApplyTemplate inserts, and this method does not touch it.
            this.Implementation.ProvideContainer(container);
        }

        /// <summary>
        /// Runs setter with propertyName recorded as the property being forwarded, so the
        /// implementation's echo for that name is dropped. The previous name is saved and restored
        /// in finally, so nested forwards unwind correctly and an exception from the setter still
        /// restores the marker. Example: during a forward of 'Density', a nested forward of
        /// 'IsDisabled' marks 'IsDisabled'; on return the marker is 'Density' again, then null.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
            where T : XamButtonGroup
        {
            // Saves the outer marker so a nested forward does not lose it.
            string localInnerPropertyBeingSet = d._innerPropertyBeingSet;
            // Only this one name is suppressed; notifications for any other name during the setter
            // still sync.
            d._innerPropertyBeingSet = propertyName;
            try
            {
                // The setter is one of the lambdas from the change callbacks, which assigns the
                // matching implementation property.
                setter.Invoke(d, newValue);
            }
            finally
            {
                // Restored even when the setter throws, so later notifications for this name are
                // not wrongly dropped.
                d._innerPropertyBeingSet = localInnerPropertyBeingSet;
            }
        }
        #region INotifyPropertyChanged
        /// <summary>
        /// Raises the <see cref="INotifyPropertyChanged.PropertyChanged"/> event.
        /// </summary>
        /// <param name="propertyName">The name of the property that has changed.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copies the delegate to a local so a handler removed between the null check and the
            // call cannot turn the call into a null dereference.
            PropertyChangedEventHandler handler = _propertyChanged;
            if (handler != null)
            {
                // Raised with this control as sender, so listeners see the wrapper, not the
                // implementation.
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }
        /// <summary>
        /// Backing delegate for the explicitly implemented PropertyChanged event; null when no
        /// handlers are attached.
        /// </summary>
        PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Occurs when a property changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Combines the new handler into the backing delegate.
            add { _propertyChanged += value; }
            // Removing a handler that was never added leaves the delegate unchanged.
            remove { _propertyChanged -= value; }
        }
        #endregion
        #region SelectionChanged
        /// <summary>
        /// Receives the implementation's selection event and converts its arguments to the public
        /// event args type before raising SelectionChanged.
        /// </summary>
        private void OnSelectionChanged(object sender, Infragistics.Controls.Inputs.Implementation.ButtonGroupSelectionChangedEventArgs args)
        {
            // The cast throws InvalidCastException if WidgetUtilities.ToExternalObject returns
            // anything other than ButtonGroupSelectionChangedEventArgs.
            this.OnSelectionChanged((ButtonGroupSelectionChangedEventArgs)WidgetUtilities.ToExternalObject(args));
        }

        /// <summary>
        /// Raises the <see cref="SelectionChanged"/> event.
        /// </summary>
        /// <param name="e">Provides data for the <see cref="SelectionChanged"/> event.</param>
        protected virtual void OnSelectionChanged(ButtonGroupSelectionChangedEventArgs e)
        {
            // Local copy so a concurrent removal between the check and the call cannot cause a
            // null dereference.
            var h = _selectionChanged;
            if (h != null)
                h(this, e);
        }
        /// <summary>
        /// Backing delegate; its null or non-null state decides whether this control is subscribed
        /// to the implementation's SelectionChanged.
        /// </summary>
        ButtonGroupSelectionChangedEventHandler _selectionChanged;
        /// <summary>
        /// Occurs when the selected item changes.
        /// </summary>
        public event ButtonGroupSelectionChangedEventHandler SelectionChanged
        {
            // Subscribes to the implementation only when the first handler is added. Example: with
            // no handlers, d is null; after adding one, the field is non-null, so the
            // implementation subscription is made. Adding a second handler finds d non-null and
            // does nothing more.
            add
            {
                // Snapshot of the handlers before the change, used to detect the transition from
                // none to some.
                var d = _selectionChanged;
                _selectionChanged += value;
                // Adding a null handler leaves the field null, so no subscription is made.
                if (_selectionChanged != null && d == null)
                {
                    // Relays the implementation's event through OnSelectionChanged, which converts
                    // the arguments.
                    this.Implementation.SelectionChanged += OnSelectionChanged;
                }
            }
            // Unsubscribes from the implementation only when the last handler is removed,
            // mirroring the add accessor.
            remove
            {
                // Snapshot before removal to detect the transition from some handlers to none.
                var d = _selectionChanged;
                _selectionChanged -= value;
                // True only when this removal emptied the delegate; removing a handler that was
                // never added leaves a non-null field alone.
                if (_selectionChanged == null && d != null)
                {
                    // Drops the implementation subscription so the implementation no longer calls
                    // back into this control for selection changes.
                    this.Implementation.SelectionChanged -= OnSelectionChanged;
                }
            }
        }
        #endregion
        /// <summary>
        /// The ContentControl found in the current template as PART_CONTENT; null before a template
        /// is applied.
        /// </summary>
        internal ContentControl RootContent { get; set; }

        /// <summary>
        /// Container handed to the implementation at construction; the same instance is moved
        /// between templates by OnApplyTemplate.
        /// </summary>
        private System.Windows.Controls.Grid _contentGrid;

        /// <summary>
        /// Attached in OnCreateImplementation; its body is empty, so resizing has no effect through
        /// this handler.
        /// </summary>
        private void XamButtonGroup_SizeChanged(object sender, System.Windows.SizeChangedEventArgs e)
        {
        }

        /// <summary>
        /// Called when the template is applied.
        /// </summary>
        public override void OnApplyTemplate()
        {
            // Lets the base class finish applying the template before template parts are looked
            // up.
            base.OnApplyTemplate();

            // Detaches the Grid from the previous template's part, because a UI element can have
            // only one logical parent; without this, giving the same Grid to the new part would
            // throw InvalidOperationException when the template is replaced.
            if (this.RootContent != null)
                this.RootContent.Content = null;
            // 'as' yields null when the template has no part named PART_CONTENT or that part is
            // not a ContentControl.
            this.RootContent = this.GetTemplateChild("PART_CONTENT") as System.Windows.Controls.ContentControl;
            // The template must contain a ContentControl named PART_CONTENT; when it does not,
            // RootContent is null here and this assignment throws NullReferenceException.
            this.RootContent.Content = this._contentGrid;
        }
    }
}
