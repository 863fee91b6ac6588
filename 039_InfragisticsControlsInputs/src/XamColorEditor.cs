/*
 * Wraps an internal color editor implementation in a WPF ContentControl so it can be styled, bound
 * and placed in a visual tree. Each public dependency property pushes its new value into the
 * implementation, and property changes raised by the implementation are copied back with
 * SetCurrentValue and re-raised as PropertyChanged. A name guard stops a value the wrapper just
 * pushed from echoing back as a second notification. Public events subscribe to the matching
 * implementation event only while they have at least one handler. The constructor creates a Grid
 * that the implementation draws into, and OnApplyTemplate later places that Grid inside the
 * template's PART_CONTENT presenter.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows.Controls;
using System.Windows;
using Infragistics.Controls;
using Infragistics.Controls.Inputs;
using Infragistics.Controls.Inputs.Implementation;
using Infragistics.Controls.Inputs.ExportData;
using System.ComponentModel;
using Infragistics.Controls.Theming;
using System.Windows.Media;
using Infragistics.Controls.Theming.Implementation;
using System.Windows.Controls.Primitives;
using SparklineDataAdapter = Infragistics.Controls.Charts.SparklineDataAdapter;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// Exposes the wrapped editor through IWidgetExternalObject.InternalObject, and its own
    /// property changes through INotifyPropertyChanged.
    /// </summary>
    public class XamColorEditor : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// Assigned once in the constructor and never replaced; every property callback, method and
        /// event below reads or writes this same instance.
        /// </summary>
        internal readonly ColorEditor _implementation;

        /// <summary>
        /// Public entry point: builds a new implementation and hands it to the internal
        /// constructor.
        /// </summary>
        public XamColorEditor()
            : this(new ColorEditor())
            {
            }
    
        /// <summary>
        /// Order matters here: the field and the back reference are set first, then the
        /// implementation's change notifications are hooked, and only then does
        /// OnCreateImplementation run, because it reads Implementation and calls ProvideContainer
        /// on it.
        /// </summary>
        internal XamColorEditor(ColorEditor impl)
    		{
            this._implementation = impl;
            // Gives the implementation a reference back to this wrapper instance.
            this._implementation.ExternalObject = this;

            // The as-cast yields null when the implementation does not implement
            // INotifyPropertyChanged; no handler is attached in that case, and changes made inside
            // the implementation never reach the dependency properties.
            var notifyPropertyChanged = this._implementation as INotifyPropertyChanged;
            if (notifyPropertyChanged != null)
            {
                notifyPropertyChanged.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
            }

    		this.OnCreateImplementation();

    		}

        /// <summary>
        /// Each CLR property below only wraps GetValue or SetValue. A set goes through the
        /// registered change callback, which is what forwards the value into the implementation.
        /// </summary>
        public bool AllowTextInput
        {
            get
            {
                return (bool)GetValue(AllowTextInputProperty);
            }
            set
            {
                SetValue(AllowTextInputProperty, value);
            }
        }

        public BaseControlTheme BaseTheme
        {
            get
            {
                return (BaseControlTheme)GetValue(BaseThemeProperty);
            }
            set
            {
                SetValue(BaseThemeProperty, value);
            }
        }

        public ControlDisplayDensity Density
        {
            get
            {
                return (ControlDisplayDensity)GetValue(DensityProperty);
            }
            set
            {
                SetValue(DensityProperty, value);
            }
        }

        public System.Windows.Media.Brush IconColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(IconColorProperty);
            }
            set
            {
                SetValue(IconColorProperty, value);
            }
        }

        internal Infragistics.Controls.Inputs.Implementation.ColorEditor Implementation
        {
            get 
            {
                return this._implementation;

            }
        }

        public bool IsDisabled
        {
            get
            {
                return (bool)GetValue(IsDisabledProperty);
            }
            set
            {
                SetValue(IsDisabledProperty, value);
            }
        }

        /// <summary>
        /// Explicit interface member, so the implementation is only reachable through an
        /// IWidgetExternalObject reference, not from the public surface.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        public string Label
        {
            get
            {
                return (string)GetValue(LabelProperty);
            }
            set
            {
                SetValue(LabelProperty, value);
            }
        }

        public System.Windows.Media.Brush LabelTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(LabelTextColorProperty);
            }
            set
            {
                SetValue(LabelTextColorProperty, value);
            }
        }

        public bool OpenOnFocus
        {
            get
            {
                return (bool)GetValue(OpenOnFocusProperty);
            }
            set
            {
                SetValue(OpenOnFocusProperty, value);
            }
        }

        public bool ShowClearButton
        {
            get
            {
                return (bool)GetValue(ShowClearButtonProperty);
            }
            set
            {
                SetValue(ShowClearButtonProperty, value);
            }
        }

        public System.Windows.Media.Brush TextColor
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(TextColorProperty);
            }
            set
            {
                SetValue(TextColorProperty, value);
            }
        }

        /// <summary>
        /// The selected color, held as a Brush. Writes reach the implementation through
        /// ValueProperty's callback, and changes made inside the implementation come back through
        /// OnImplementation_PropertyChanged.
        /// </summary>
        public System.Windows.Media.Brush Value
        {
            get
            {
                return (System.Windows.Media.Brush)GetValue(ValueProperty);
            }
            set
            {
                SetValue(ValueProperty, value);
            }
        }

    		/// <summary>
    		/// Both export methods delegate directly to the implementation; the wrapper adds no
    		/// state of its own to the result.
    		/// </summary>
    		public string ExportSerializedVisualModel()
        {
            return this.Implementation.ExportSerializedVisualModel();
        }

    		public Infragistics.Controls.Inputs.ExportData.ColorEditorVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }
    		/// <summary>
    		/// Runs once from the constructor. It binds the implementation to this control's
    		/// Dispatcher, hooks the lifetime and size events, and creates the Grid container
    		/// before any template is applied.
    		/// </summary>
    		private void OnCreateImplementation()
        {
            // The execution context is built from this control's Dispatcher, so it is tied to the
            // thread that created the control.
            this.Implementation.ExecutionContext = new WPFExecutionContext(this.Dispatcher);

            // Makes the default style lookup use this type as its key, which is how the template
            // with PART_CONTENT gets found.
            this.DefaultStyleKey = typeof(XamColorEditor);
            this.Loaded += this.XamColorEditor_Loaded;
            this.Unloaded += this.XamColorEditor_Unloaded;
            this.SizeChanged += this.XamInput_SizeChanged;

            // Created once and owned by this control; OnApplyTemplate reuses the same Grid every
            // time the template is reapplied, so the implementation's container never changes.
            this._contentGrid = new Grid();
            this.Implementation.ProvideContainer(this._contentGrid);
        }
        /// <summary>
        /// Name of the property currently being pushed into the implementation by SetInnerProperty,
        /// or null when none is. OnImplementation_PropertyChangedImpl reads it to drop the echo.
        /// </summary>
        protected string _innerPropertyBeingSet;

        /// <summary>
        /// Filters echoes. For example, setting Label to "Hue" calls SetInnerProperty, which sets
        /// the guard to "Label" before assigning Implementation.Label. If the implementation then
        /// raises PropertyChanged("Label"), this returns early. A different name raised during that
        /// same assignment, such as "Value", still passes through.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }

            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Copies values from the implementation into the dependency properties and then raises
        /// this control's PropertyChanged. A null or empty name means all properties changed, so
        /// every property is refreshed. Any other name refreshes only that property.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            if (string.IsNullOrEmpty(propertyName))
            {
                // SetCurrentValue changes the effective value but keeps the existing value source,
                // so a binding on the property is not replaced. If the value differs, the DP
                // callback runs SetInnerProperty, which writes the same value back into the
                // implementation with that name guarded.
                this.SetCurrentValue(AllowTextInputProperty, this.Implementation.AllowTextInput);
                this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(IconColorProperty, this.Implementation.IconColor);
                this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(LabelProperty, this.Implementation.Label);
                this.SetCurrentValue(LabelTextColorProperty, this.Implementation.LabelTextColor);
                this.SetCurrentValue(OpenOnFocusProperty, this.Implementation.OpenOnFocus);
                this.SetCurrentValue(ShowClearButtonProperty, this.Implementation.ShowClearButton);
                this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                this.SetCurrentValue(ValueProperty, this.Implementation.Value);
            }
            else
            {
                // A name that matches no case is ignored by both switches: nothing is copied and
                // no PropertyChanged is raised.
                switch (propertyName)
                {
                
                    case "AllowTextInput":
                        this.SetCurrentValue(AllowTextInputProperty, this.Implementation.AllowTextInput);
                        break;
                    case "BaseTheme":
                        this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
                        break;
                    case "Density":
                        this.SetCurrentValue(DensityProperty, this.Implementation.Density);
                        break;
                    case "IconColor":
                        this.SetCurrentValue(IconColorProperty, this.Implementation.IconColor);
                        break;
                    case "IsDisabled":
                        this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
                        break;
                    case "Label":
                        this.SetCurrentValue(LabelProperty, this.Implementation.Label);
                        break;
                    case "LabelTextColor":
                        this.SetCurrentValue(LabelTextColorProperty, this.Implementation.LabelTextColor);
                        break;
                    case "OpenOnFocus":
                        this.SetCurrentValue(OpenOnFocusProperty, this.Implementation.OpenOnFocus);
                        break;
                    case "ShowClearButton":
                        this.SetCurrentValue(ShowClearButtonProperty, this.Implementation.ShowClearButton);
                        break;
                    case "TextColor":
                        this.SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
                        break;
                    case "Value":
                        this.SetCurrentValue(ValueProperty, this.Implementation.Value);
                        break;
                }            }

            // PropertyChanged with an empty name is the INotifyPropertyChanged convention for all
            // properties changing, matching the full refresh above.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.OnPropertyChanged("");
                return;
            }
            
            // Re-raises the change under the same name once the dependency property has been
            // updated, so listeners reading the CLR property see the new value. The case order has
            // no effect.
            switch (propertyName)
            {
                
                case "AllowTextInput":
                    this.OnPropertyChanged("AllowTextInput");
                    break;
                case "LabelTextColor":
                    this.OnPropertyChanged("LabelTextColor");
                    break;
                case "BaseTheme":
                    this.OnPropertyChanged("BaseTheme");
                    break;
                case "IconColor":
                    this.OnPropertyChanged("IconColor");
                    break;
                case "TextColor":
                    this.OnPropertyChanged("TextColor");
                    break;
                case "Density":
                    this.OnPropertyChanged("Density");
                    break;
                case "IsDisabled":
                    this.OnPropertyChanged("IsDisabled");
                    break;
                case "Label":
                    this.OnPropertyChanged("Label");
                    break;
                case "Value":
                    this.OnPropertyChanged("Value");
                    break;
                case "OpenOnFocus":
                    this.OnPropertyChanged("OpenOnFocus");
                    break;
                case "ShowClearButton":
                    this.OnPropertyChanged("ShowClearButton");
                    break;
            }        }
        /// <summary>
        /// Delegates to the implementation.
        /// </summary>
        public void Select()
        
     {
          this.Implementation.Select();
    
}

        /// <summary>
        /// Each registration gives a default value and a change callback. The callback casts the
        /// new value to the implementation's property type and assigns it through SetInnerProperty
        /// under the property's own name, so the implementation's echo of that name is ignored.
        /// </summary>
        public static readonly DependencyProperty AllowTextInputProperty = DependencyPropertyUtilities.Register("AllowTextInput", typeof(bool), typeof(XamColorEditor), true, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.AllowTextInput = (bool)v; }, "AllowTextInput"); });

        public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register("BaseTheme", typeof(BaseControlTheme), typeof(XamColorEditor), BaseControlTheme.SystemLight, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.BaseTheme = (BaseControlTheme)v; }, "BaseTheme"); });

        public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register("Density", typeof(ControlDisplayDensity), typeof(XamColorEditor), ControlDisplayDensity.Medium, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.Density = (ControlDisplayDensity)v; }, "Density"); });

        /// <summary>
        /// Brush defaults are built by BrushUtil.FromArgb from alpha, red, green and blue byte
        /// values, all with alpha 255 so they are fully opaque.
        /// </summary>
        public static readonly DependencyProperty IconColorProperty = DependencyPropertyUtilities.Register("IconColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb((byte)255, (byte)163, (byte)172, (byte)184), delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.IconColor = (System.Windows.Media.Brush)v; }, "IconColor"); });

        public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamColorEditor), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.IsDisabled = (bool)v; }, "IsDisabled"); });

        public static readonly DependencyProperty LabelProperty = DependencyPropertyUtilities.Register("Label", typeof(string), typeof(XamColorEditor), null, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.Label = (string)v; }, "Label"); });

        public static readonly DependencyProperty LabelTextColorProperty = DependencyPropertyUtilities.Register("LabelTextColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb((byte)255, (byte)24, (byte)29, (byte)31), delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.LabelTextColor = (System.Windows.Media.Brush)v; }, "LabelTextColor"); });

        public static readonly DependencyProperty OpenOnFocusProperty = DependencyPropertyUtilities.Register("OpenOnFocus", typeof(bool), typeof(XamColorEditor), true, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.OpenOnFocus = (bool)v; }, "OpenOnFocus"); });

        public static readonly DependencyProperty ShowClearButtonProperty = DependencyPropertyUtilities.Register("ShowClearButton", typeof(bool), typeof(XamColorEditor), true, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.ShowClearButton = (bool)v; }, "ShowClearButton"); });

        public static readonly DependencyProperty TextColorProperty = DependencyPropertyUtilities.Register("TextColor", typeof(System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb((byte)255, (byte)24, (byte)29, (byte)31), delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.TextColor = (System.Windows.Media.Brush)v; }, "TextColor"); });

        public static readonly DependencyProperty ValueProperty = DependencyPropertyUtilities.Register("Value", typeof(System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb((byte)255, (byte)0, (byte)0, (byte)255), delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)  { SetInnerProperty<XamColorEditor>((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.Value = (System.Windows.Media.Brush)v; }, "Value"); });

    /// <summary>
    /// Saves and restores the previous guard name rather than clearing it. This keeps nested sets
    /// correct: if assigning Value leads to another property being set, the inner call guards its
    /// own name and then restores "Value". Because the restore is in the finally block, a throwing
    /// setter cannot leave a stale name that would silently swallow later notifications for that
    /// property.
    /// </summary>
    internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamColorEditor
    {
        var oldName = d._innerPropertyBeingSet;
        d._innerPropertyBeingSet = propertyName;
        try
        {
            setter(d, newValue);
        }
        finally
        {
            d._innerPropertyBeingSet = oldName;
        }
    }
        #region Events
    /// <summary>
    /// Bridges the implementation's event: WidgetUtilities.ToExternalObject converts the
    /// implementation's args, and the result is cast to the public args type before the public
    /// event is raised.
    /// </summary>
    private void OnGotFocus(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorGotFocusEventArgs args)
    {
        this.OnGotFocus(((ColorEditorGotFocusEventArgs)WidgetUtilities.ToExternalObject(args)));
    }

    private ColorEditorGotFocusEventHandler _gotFocus;

    /// <summary>
    /// Copies the delegate into a local before the null check, so a handler removed between the
    /// check and the call cannot cause a null invocation.
    /// </summary>
    protected virtual void OnGotFocus(ColorEditorGotFocusEventArgs e)
    {
        var handler = this._gotFocus;
        if (handler != null)
        {
            handler(this, e);
        }
    }

    /// <summary>
    /// Declares a GotFocus with custom focus args. It hides the inherited routed GotFocus, so code
    /// subscribing through a UIElement reference reaches the routed event instead of this one.
    /// </summary>
    public event ColorEditorGotFocusEventHandler GotFocus
    {
        add
        {
            // Subscribes lazily: the implementation is hooked only when the first handler arrives
            // and unhooked when the last one leaves. For example, adding A hooks, adding B changes
            // nothing, removing A keeps the hook, and removing B unhooks.
            var wasNull = this._gotFocus == null;
            this._gotFocus += value;
            if (wasNull && this._gotFocus != null)
            {
                this.Implementation.GotFocus += this.OnGotFocus;
            }
        }
        remove
        {
            var wasNull = this._gotFocus == null;
            this._gotFocus -= value;
            // Removing a handler that was never added leaves the delegate unchanged. If others
            // remain it stays non-null, so the implementation stays hooked.
            if (!wasNull && this._gotFocus == null)
            {
                this.Implementation.GotFocus -= this.OnGotFocus;
            }
        }
    }

    /// <summary>
    /// Same bridge as OnGotFocus: it converts the implementation's lost-focus args and raises the
    /// public event.
    /// </summary>
    private void OnLostFocus(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorLostFocusEventArgs args)
    {
        this.OnLostFocus(((ColorEditorLostFocusEventArgs)WidgetUtilities.ToExternalObject(args)));
    }

    private ColorEditorLostFocusEventHandler _lostFocus;

    protected virtual void OnLostFocus(ColorEditorLostFocusEventArgs e)
    {
        var handler = this._lostFocus;
        if (handler != null)
        {
            handler(this, e);
        }
    }

    /// <summary>
    /// Hides the inherited routed LostFocus in the same way as GotFocus, and uses the same
    /// first-add hook and last-remove unhook rule.
    /// </summary>
    public event ColorEditorLostFocusEventHandler LostFocus
    {
        add
        {
            var wasNull = this._lostFocus == null;
            this._lostFocus += value;
            if (wasNull && this._lostFocus != null)
            {
                this.Implementation.LostFocus += this.OnLostFocus;
            }
        }
        remove
        {
            var wasNull = this._lostFocus == null;
            this._lostFocus -= value;
            if (!wasNull && this._lostFocus == null)
            {
                this.Implementation.LostFocus -= this.OnLostFocus;
            }
        }
    }
    /// <summary>
    /// Raised only from OnImplementation_PropertyChanged, so it reports changes that come from the
    /// implementation. A change pushed in through a dependency property has its echo filtered out
    /// and is not reported here.
    /// </summary>
    protected virtual void OnPropertyChanged(string propertyName)
    {
        var handler = this._propertyChanged;
        if (handler != null)
        {
            handler(this, new PropertyChangedEventArgs(propertyName));
        }
    }
    private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;

    /// <summary>
    /// Plain accessors with no lazy hook, because the constructor already subscribes to the
    /// implementation's notifications.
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

    /// <summary>
    /// ValueChanged and ValueChanging both use the selected-value-changed args and delegate type;
    /// only the implementation event they forward differs.
    /// </summary>
    private void OnValueChanged(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
    {
        this.OnValueChanged(((ColorEditorPanelSelectedValueChangedEventArgs)WidgetUtilities.ToExternalObject(args)));
    }

    private ColorEditorPanelSelectedValueChanged _valueChanged;

    protected virtual void OnValueChanged(ColorEditorPanelSelectedValueChangedEventArgs e)
    {
        var handler = this._valueChanged;
        if (handler != null)
        {
            handler(this, e);
        }
    }

    /// <summary>
    /// Hooks Implementation.ValueChanged only while at least one handler is attached.
    /// </summary>
    public event ColorEditorPanelSelectedValueChanged ValueChanged
    {
        add
        {
            var wasNull = this._valueChanged == null;
            this._valueChanged += value;
            if (wasNull && this._valueChanged != null)
            {
                this.Implementation.ValueChanged += this.OnValueChanged;
            }
        }
        remove
        {
            var wasNull = this._valueChanged == null;
            this._valueChanged -= value;
            if (!wasNull && this._valueChanged == null)
            {
                this.Implementation.ValueChanged -= this.OnValueChanged;
            }
        }
    }

    /// <summary>
    /// Bridges the implementation's ValueChanging, converting its args the same way as
    /// ValueChanged.
    /// </summary>
    private void OnValueChanging(object sender, Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
    {
        this.OnValueChanging(((ColorEditorPanelSelectedValueChangedEventArgs)WidgetUtilities.ToExternalObject(args)));
    }

    private ColorEditorPanelSelectedValueChanged _valueChanging;

    protected virtual void OnValueChanging(ColorEditorPanelSelectedValueChangedEventArgs e)
    {
        var handler = this._valueChanging;
        if (handler != null)
        {
            handler(this, e);
        }
    }

    /// <summary>
    /// Hooks Implementation.ValueChanging only while at least one handler is attached, following
    /// the same first-add and last-remove rule.
    /// </summary>
    public event ColorEditorPanelSelectedValueChanged ValueChanging
    {
        add
        {
            var wasNull = this._valueChanging == null;
            this._valueChanging += value;
            if (wasNull && this._valueChanging != null)
            {
                this.Implementation.ValueChanging += this.OnValueChanging;
            }
        }
        remove
        {
            var wasNull = this._valueChanging == null;
            this._valueChanging -= value;
            if (!wasNull && this._valueChanging == null)
            {
                this.Implementation.ValueChanging -= this.OnValueChanging;
            }
        }
    }

        #endregion // Events
        #region Loaded/Unloaded

        /// <summary>
        /// Loaded and Unloaded can each fire more than once as the control leaves and re-enters a
        /// visual tree, so OnDetached and OnAttached may run repeatedly in alternation.
        /// </summary>
        private void XamColorEditor_Unloaded(object sender, RoutedEventArgs e) {
            this.Implementation.OnDetached();
        }

        private void XamColorEditor_Loaded(object sender, RoutedEventArgs e) {
            this.Implementation.OnAttached();
        }
        #endregion //Loaded/Unloaded

        /// <summary>
        /// Passes the control's new rendered size to the implementation's view, so the view follows
        /// layout changes.
        /// </summary>
        private void XamInput_SizeChanged(object sender, SizeChangedEventArgs e) {
            this.Implementation.View.NotifySizeChanged(e.NewSize);
        }

        #region Apply Template

        /// <summary>
        /// Template part that currently hosts the content Grid. It stays null until the first
        /// template is applied.
        /// </summary>
        internal System.Windows.Controls.ContentControl RootContent {
            get;
            set;
        }

        /// <summary>
        /// Precondition: the template must contain a ContentControl named PART_CONTENT. If it is
        /// missing, the assignment below throws, and a part of another type fails the cast.
        /// </summary>
        public override void OnApplyTemplate() {
            base.OnApplyTemplate();

            // Clears the old presenter first so the shared Grid is detached from it before it
            // becomes the content of the new part, since an element can have only one parent at a
            // time.
            if (RootContent != null)
                RootContent.Content = null;
            RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            RootContent.Content = _contentGrid;
        }


        #endregion // Apply Template

        /// <summary>
        /// The Grid built in OnCreateImplementation and passed to the implementation through
        /// ProvideContainer.
        /// </summary>
        private System.Windows.Controls.Grid _contentGrid;
    }
}
