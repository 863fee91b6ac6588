/*
 * Wraps a platform-independent color editor implementation in a WPF ContentControl and keeps
 * eleven settings in step between the two in both directions. A change on the WPF side runs a
 * dependency-property callback that writes the value into the implementation through
 * SetInnerProperty. SetInnerProperty records the property's name so the implementation's echo of
 * that same name is dropped. A change made inside the implementation comes back through
 * SetCurrentValue and is then raised again as this control's own PropertyChanged. Focus and value
 * events are forwarded lazily, converting each argument object to its external form. Construction
 * gives the implementation a dispatcher-based execution context and a Grid container, which
 * OnApplyTemplate later places inside the template's PART_CONTENT.
 */
using System;
using Infragistics.Controls.Primitives;
using Infragistics.Controls;
namespace Infragistics.Controls.Inputs
{
    
    
    
    
    
    
    /// <summary>
    /// Implements IWidgetExternalObject by returning the wrapped implementation as InternalObject,
    /// while the constructor sets the implementation's ExternalObject back to this instance, so
    /// each side holds a reference to the other.
    /// </summary>
    public class XamColorEditor : global::System.Windows.Controls.ContentControl, global::System.ComponentModel.INotifyPropertyChanged, global::System.Runtime.CompilerServices.IWidgetExternalObject
    {
        
        
        
        
        
        /// <summary>
        /// Every dependency property below follows one pattern: it is registered with a default,
        /// and its change callback casts the new value to the property's type and assigns it to the
        /// matching implementation property inside SetInnerProperty. The name string passed last
        /// must equal the name the implementation raises in PropertyChanged, or the echo of this
        /// write is not suppressed.
        /// </summary>
        public static readonly global::System.Windows.DependencyProperty AllowTextInputProperty = Infragistics.DependencyPropertyUtilities.Register("AllowTextInput", typeof(bool), typeof(XamColorEditor), true, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            // The delegate receives the control and the boxed value from SetInnerProperty, so the
            // unboxing cast to bool happens while _innerPropertyBeingSet holds "AllowTextInput".
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.AllowTextInput = (bool)v; }, "AllowTextInput");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty BaseThemeProperty = Infragistics.DependencyPropertyUtilities.Register("BaseTheme", typeof(global::Infragistics.Controls.Theming.Implementation.BaseControlTheme), typeof(XamColorEditor), Infragistics.Controls.Theming.Implementation.BaseControlTheme.Default, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.BaseTheme = (global::Infragistics.Controls.Theming.Implementation.BaseControlTheme)v; }, "BaseTheme");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty DensityProperty = Infragistics.DependencyPropertyUtilities.Register("Density", typeof(global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity), typeof(XamColorEditor), Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Standard, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.Density = (global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)v; }, "Density");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty IconColorProperty = Infragistics.DependencyPropertyUtilities.Register("IconColor", typeof(global::System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb(0xff, 0xa3, 0xac, 0xb8), delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.IconColor = (global::System.Windows.Media.Brush)v; }, "IconColor");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty IsDisabledProperty = Infragistics.DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamColorEditor), false, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.IsDisabled = (bool)v; }, "IsDisabled");
        });
        
        
        
        
        
        /// <summary>
        /// Label is the only property here registered with a null default, so null is an ordinary
        /// value for the implementation's Label to receive.
        /// </summary>
        public static readonly global::System.Windows.DependencyProperty LabelProperty = Infragistics.DependencyPropertyUtilities.Register("Label", typeof(string), typeof(XamColorEditor), null, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.Label = (string)v; }, "Label");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty LabelTextColorProperty = Infragistics.DependencyPropertyUtilities.Register("LabelTextColor", typeof(global::System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb(0xff, 0x18, 0x1d, 0x1f), delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.LabelTextColor = (global::System.Windows.Media.Brush)v; }, "LabelTextColor");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty OpenOnFocusProperty = Infragistics.DependencyPropertyUtilities.Register("OpenOnFocus", typeof(bool), typeof(XamColorEditor), true, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.OpenOnFocus = (bool)v; }, "OpenOnFocus");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty ShowClearButtonProperty = Infragistics.DependencyPropertyUtilities.Register("ShowClearButton", typeof(bool), typeof(XamColorEditor), true, delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.ShowClearButton = (bool)v; }, "ShowClearButton");
        });
        
        
        
        
        
        public static readonly global::System.Windows.DependencyProperty TextColorProperty = Infragistics.DependencyPropertyUtilities.Register("TextColor", typeof(global::System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb(0xff, 0x18, 0x1d, 0x1f), delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.TextColor = (global::System.Windows.Media.Brush)v; }, "TextColor");
        });
        
        
        
        
        
        /// <summary>
        /// When the implementation changes its own Value, the change returns through
        /// OnImplementation_PropertyChanged, which uses SetCurrentValue so that a binding set on
        /// Value is kept rather than replaced.
        /// </summary>
        public static readonly global::System.Windows.DependencyProperty ValueProperty = Infragistics.DependencyPropertyUtilities.Register("Value", typeof(global::System.Windows.Media.Brush), typeof(XamColorEditor), Infragistics.BrushUtil.FromArgb(0xff, 0x00, 0x00, 0xff), delegate(global::System.Windows.DependencyObject d, global::System.Windows.DependencyPropertyChangedEventArgs e)
        {
            XamColorEditor.SetInnerProperty((XamColorEditor)d, e.NewValue, delegate(XamColorEditor c, object v) { c.Implementation.Value = (global::System.Windows.Media.Brush)v; }, "Value");
        });
        
        /// <summary>
        /// Assigned once in the constructor and never reassigned; every property, method and event
        /// in this class reaches it through Implementation.
        /// </summary>
        internal readonly global::Infragistics.Controls.Inputs.Implementation.ColorEditor _implementation;
        
        /// <summary>
        /// Name of the property currently being pushed into the implementation, or null when no
        /// push is in progress. OnImplementation_PropertyChangedImpl compares incoming names
        /// against it, and SetInnerProperty restores the previous value after each push.
        /// </summary>
        protected string _innerPropertyBeingSet;
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// Creates a new implementation for each control instance and passes it to the internal
        /// constructor, which does all the wiring.
        /// </summary>
        public XamColorEditor() : 
                this(new global::Infragistics.Controls.Inputs.Implementation.ColorEditor())
        {
        }
        
        
        
        
        
        /// <summary>
        /// Order matters here: _implementation must be assigned before OnCreateImplementation,
        /// which reads it through Implementation. The PropertyChanged handler is attached before
        /// that call, so changes the implementation raises during setup are already relayed.
        /// </summary>
        internal XamColorEditor(global::Infragistics.Controls.Inputs.Implementation.ColorEditor impl)
        {            
            this._implementation = impl;
            this._implementation.ExternalObject = this;
            // The handler is attached only when the implementation, viewed as
            // INotifyPropertyChanged, is non-null.
            global::System.ComponentModel.INotifyPropertyChanged t1 = this._implementation;
            if ((t1 != null))
            {
                t1.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
            }
            this.OnCreateImplementation();
        }
        
        
        
        public bool AllowTextInput
        {
            get
            {
                return ((bool)(this.GetValue(XamColorEditor.AllowTextInputProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.AllowTextInputProperty, value);
            }
        }
        
        
        
        public global::Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
        {
            get
            {
                return ((global::Infragistics.Controls.Theming.Implementation.BaseControlTheme)(this.GetValue(XamColorEditor.BaseThemeProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.BaseThemeProperty, value);
            }
        }
        
        
        
        public global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
        {
            get
            {
                return ((global::Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)(this.GetValue(XamColorEditor.DensityProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.DensityProperty, value);
            }
        }
        
        
        
        public global::System.Windows.Media.Brush IconColor
        {
            get
            {
                return ((global::System.Windows.Media.Brush)(this.GetValue(XamColorEditor.IconColorProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.IconColorProperty, value);
            }
        }
        
        
        /// <summary>
        /// Read-only access to the wrapped implementation; the dependency-property callbacks, the
        /// event bridges and the exports all go through it.
        /// </summary>
        internal global::Infragistics.Controls.Inputs.Implementation.ColorEditor Implementation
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
                return ((bool)(this.GetValue(XamColorEditor.IsDisabledProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.IsDisabledProperty, value);
            }
        }
        
        /// <summary>
        /// Exposes the implementation to code that holds this control only as an
        /// IWidgetExternalObject.
        /// </summary>
        object global::System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get
            {
                return this.Implementation;
            }
        }
        
        
        
        public string Label
        {
            get
            {
                return ((string)(this.GetValue(XamColorEditor.LabelProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.LabelProperty, value);
            }
        }
        
        
        
        public global::System.Windows.Media.Brush LabelTextColor
        {
            get
            {
                return ((global::System.Windows.Media.Brush)(this.GetValue(XamColorEditor.LabelTextColorProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.LabelTextColorProperty, value);
            }
        }
        
        
        
        public bool OpenOnFocus
        {
            get
            {
                return ((bool)(this.GetValue(XamColorEditor.OpenOnFocusProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.OpenOnFocusProperty, value);
            }
        }
        
        
        
        public bool ShowClearButton
        {
            get
            {
                return ((bool)(this.GetValue(XamColorEditor.ShowClearButtonProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.ShowClearButtonProperty, value);
            }
        }
        
        
        
        public global::System.Windows.Media.Brush TextColor
        {
            get
            {
                return ((global::System.Windows.Media.Brush)(this.GetValue(XamColorEditor.TextColorProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.TextColorProperty, value);
            }
        }
        
        
        
        public global::System.Windows.Media.Brush Value
        {
            get
            {
                return ((global::System.Windows.Media.Brush)(this.GetValue(XamColorEditor.ValueProperty)));
            }
            set
            {
                this.SetValue(XamColorEditor.ValueProperty, value);
            }
        }
        
        
        
        
        
        /// <summary>
        /// Passes the request straight to the implementation and returns its string unchanged.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            return this.Implementation.ExportSerializedVisualModel();
        }
        
        
        
        
        
        /// <summary>
        /// Returns the implementation's export object as is; this control adds nothing to it.
        /// </summary>
        public global::Infragistics.Controls.Inputs.ExportData.ColorEditorVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }
        
        /// <summary>
        /// Runs once, from the constructor, after _implementation is set.
        /// </summary>
        private void OnCreateImplementation()
        {
            // Gives the implementation an execution context built on this control's Dispatcher, so
            // its work can be scheduled on the control's UI thread.
            this.Implementation.ExecutionContext = new Infragistics.Controls.WPFExecutionContext(this.Dispatcher);
            // Makes WPF look up the default style keyed by this type; that style's template has to
            // supply the PART_CONTENT element that OnApplyTemplate reads.
            this.DefaultStyleKey = typeof(XamColorEditor);
            this.Loaded += this.XamColorEditor_Loaded;
            this.Unloaded += this.XamColorEditor_Unloaded;
            this.SizeChanged += this.XamInput_SizeChanged;
            
            // The grid is created once per control and handed to the implementation before any
            // template exists. The same instance is reused each time a template is applied.
            this._contentGrid = new System.Windows.Controls.Grid();
            
            this.Implementation.ProvideContainer(_contentGrid);
        }
        
        
        /// <summary>
        /// Drops the implementation's notification only when it names the property that
        /// SetInnerProperty is currently writing. Example: setting Label runs the Label callback,
        /// which sets _innerPropertyBeingSet to "Label" and assigns the implementation's Label. If
        /// the implementation raises "Label" during that assignment, it returns here. Any other
        /// name raised during the same write still passes through.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, global::System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }
        
        /// <summary>
        /// Works in two passes: first copy the changed implementation value(s) into the matching
        /// dependency properties, then raise this control's PropertyChanged for the same name.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name is taken to mean that every property may have changed, so all
            // eleven are copied.
            if (string.IsNullOrEmpty(propertyName))
            {
                // SetCurrentValue changes the effective value without replacing a local value or
                // binding. It still runs the property's change callback, which writes the value
                // back through SetInnerProperty under that property's name, so an echo of that
                // name is suppressed.
                this.SetCurrentValue(XamColorEditor.AllowTextInputProperty, this.Implementation.AllowTextInput);
                this.SetCurrentValue(XamColorEditor.BaseThemeProperty, this.Implementation.BaseTheme);
                this.SetCurrentValue(XamColorEditor.DensityProperty, this.Implementation.Density);
                this.SetCurrentValue(XamColorEditor.IconColorProperty, this.Implementation.IconColor);
                this.SetCurrentValue(XamColorEditor.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamColorEditor.LabelProperty, this.Implementation.Label);
                this.SetCurrentValue(XamColorEditor.LabelTextColorProperty, this.Implementation.LabelTextColor);
                this.SetCurrentValue(XamColorEditor.OpenOnFocusProperty, this.Implementation.OpenOnFocus);
                this.SetCurrentValue(XamColorEditor.ShowClearButtonProperty, this.Implementation.ShowClearButton);
                this.SetCurrentValue(XamColorEditor.TextColorProperty, this.Implementation.TextColor);
                this.SetCurrentValue(XamColorEditor.ValueProperty, this.Implementation.Value);
            }
            else if ((propertyName == "AllowTextInput"))
            {
                this.SetCurrentValue(XamColorEditor.AllowTextInputProperty, this.Implementation.AllowTextInput);
            }
            else if ((propertyName == "BaseTheme"))
            {
                this.SetCurrentValue(XamColorEditor.BaseThemeProperty, this.Implementation.BaseTheme);
            }
            else if ((propertyName == "Density"))
            {
                this.SetCurrentValue(XamColorEditor.DensityProperty, this.Implementation.Density);
            }
            else if ((propertyName == "IconColor"))
            {
                this.SetCurrentValue(XamColorEditor.IconColorProperty, this.Implementation.IconColor);
            }
            else if ((propertyName == "IsDisabled"))
            {
                this.SetCurrentValue(XamColorEditor.IsDisabledProperty, this.Implementation.IsDisabled);
            }
            else if ((propertyName == "Label"))
            {
                this.SetCurrentValue(XamColorEditor.LabelProperty, this.Implementation.Label);
            }
            else if ((propertyName == "LabelTextColor"))
            {
                this.SetCurrentValue(XamColorEditor.LabelTextColorProperty, this.Implementation.LabelTextColor);
            }
            else if ((propertyName == "OpenOnFocus"))
            {
                this.SetCurrentValue(XamColorEditor.OpenOnFocusProperty, this.Implementation.OpenOnFocus);
            }
            else if ((propertyName == "ShowClearButton"))
            {
                this.SetCurrentValue(XamColorEditor.ShowClearButtonProperty, this.Implementation.ShowClearButton);
            }
            else if ((propertyName == "TextColor"))
            {
                this.SetCurrentValue(XamColorEditor.TextColorProperty, this.Implementation.TextColor);
            }
            else if ((propertyName == "Value"))
            {
                this.SetCurrentValue(XamColorEditor.ValueProperty, this.Implementation.Value);
            }
            // Second pass: only the eleven mirrored names, or an empty one, are raised again to
            // this control's subscribers. An empty name is passed on as "", which tells listeners
            // that all properties may have changed.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.OnPropertyChanged("");
            }
            else if (((propertyName == "AllowTextInput") 
                        || ((propertyName == "BaseTheme") 
                        || ((propertyName == "Density") 
                        || ((propertyName == "IconColor") 
                        || ((propertyName == "IsDisabled") 
                        || ((propertyName == "Label") 
                        || ((propertyName == "LabelTextColor") 
                        || ((propertyName == "OpenOnFocus") 
                        || ((propertyName == "ShowClearButton") 
                        || ((propertyName == "TextColor") 
                        || (propertyName == "Value"))))))))))))
            {
                this.OnPropertyChanged(propertyName);
            }
        }
        
        
        
        
        
        /// <summary>
        /// Forwards to the implementation's Select with no arguments and no work of its own.
        /// </summary>
        public void Select()
        {
            this.Implementation.Select();
        }
        
        
        
        
        
        /// <summary>
        /// Saves the current _innerPropertyBeingSet, sets it to propertyName for the duration of
        /// setter, then restores the saved value. Nested writes therefore unwind correctly.
        /// Example: a write of "Value" whose setter triggers a write of "Label" sees "Label" during
        /// the inner setter and "Value" again after it returns.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : XamColorEditor
        {
            string stored = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Restored in finally, so a setter that throws does not leave a name behind that
                // would silently drop later notifications for that property.
                d._innerPropertyBeingSet = stored;
            }
        }
        
        
        
        /// <summary>
        /// Handlers added to this control's GotFocus. It is non-null exactly while this control is
        /// subscribed to the implementation's GotFocus.
        /// </summary>
        private ColorEditorGotFocusEventHandler _gotFocus;
        
        
        
        
        /// <summary>
        /// Subscribed to the implementation's GotFocus. It converts the implementation's argument
        /// object to the public ColorEditorGotFocusEventArgs and passes it to the overridable
        /// overload.
        /// </summary>
        private void OnGotFocus(object sender, global::Infragistics.Controls.Inputs.Implementation.ColorEditorGotFocusEventArgs args)
        {
            this.OnGotFocus(((ColorEditorGotFocusEventArgs)(global::System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args))));
        }
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// Derived classes can override this to act before or instead of invoking subscribers; the
        /// sender passed to them is this control, not the implementation.
        /// </summary>
        protected virtual void OnGotFocus(ColorEditorGotFocusEventArgs e)
        {
            if ((this._gotFocus != null))
            {
                this._gotFocus(this, e);
            }
        }
        
        
        
        /// <summary>
        /// This event's type differs from the routed GotFocus that UIElement declares, and it hides
        /// that event for code using a XamColorEditor reference. Add and remove keep the
        /// subscription to the implementation tied to whether any handler is present.
        /// </summary>
        public event ColorEditorGotFocusEventHandler GotFocus
        {
            add
            {
                ColorEditorGotFocusEventHandler prev = this._gotFocus;
                this._gotFocus = ((ColorEditorGotFocusEventHandler)(global::System.Delegate.Combine(this._gotFocus, value)));
                // Subscribes only on the transition from no handlers to some. Example: adding two
                // handlers subscribes once; removing one keeps the subscription; removing the
                // second unsubscribes.
                if (((this._gotFocus != null) 
                            && (prev == null)))
                {
                    this.Implementation.GotFocus += this.OnGotFocus;
                }
            }
            remove
            {
                ColorEditorGotFocusEventHandler prev = this._gotFocus;
                this._gotFocus = ((ColorEditorGotFocusEventHandler)(global::System.Delegate.Remove(this._gotFocus, value)));
                // Unsubscribes only on the transition from some handlers to none, so removing a
                // handler that was never added makes no change.
                if (((this._gotFocus == null) 
                            && (prev != null)))
                {
                    this.Implementation.GotFocus -= this.OnGotFocus;
                }
            }
        }
        
        /// <summary>
        /// Handlers added to this control's LostFocus. It is non-null exactly while this control is
        /// subscribed to the implementation's LostFocus.
        /// </summary>
        private ColorEditorLostFocusEventHandler _lostFocus;
        
        
        
        
        /// <summary>
        /// Converts the implementation's lost-focus argument object to its public type before
        /// invoking subscribers.
        /// </summary>
        private void OnLostFocus(object sender, global::Infragistics.Controls.Inputs.Implementation.ColorEditorLostFocusEventArgs args)
        {
            this.OnLostFocus(((ColorEditorLostFocusEventArgs)(global::System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args))));
        }
        
        
        
        
        
        
        
        
        
        protected virtual void OnLostFocus(ColorEditorLostFocusEventArgs e)
        {
            if ((this._lostFocus != null))
            {
                this._lostFocus(this, e);
            }
        }
        
        
        
        /// <summary>
        /// Hides UIElement's routed LostFocus for XamColorEditor references and uses the same lazy
        /// first-add and last-remove subscription as GotFocus.
        /// </summary>
        public event ColorEditorLostFocusEventHandler LostFocus
        {
            add
            {
                ColorEditorLostFocusEventHandler prev = this._lostFocus;
                this._lostFocus = ((ColorEditorLostFocusEventHandler)(global::System.Delegate.Combine(this._lostFocus, value)));
                if (((this._lostFocus != null) 
                            && (prev == null)))
                {
                    this.Implementation.LostFocus += this.OnLostFocus;
                }
            }
            remove
            {
                ColorEditorLostFocusEventHandler prev = this._lostFocus;
                this._lostFocus = ((ColorEditorLostFocusEventHandler)(global::System.Delegate.Remove(this._lostFocus, value)));
                if (((this._lostFocus == null) 
                            && (prev != null)))
                {
                    this.Implementation.LostFocus -= this.OnLostFocus;
                }
            }
        }
        
        /// <summary>
        /// Backing delegate for PropertyChanged. Unlike the other events, it drives no subscription
        /// to the implementation, because the implementation's PropertyChanged is attached
        /// permanently in the constructor.
        /// </summary>
        private global::System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// In this class it is called only from OnImplementation_PropertyChanged, so changes that
        /// start on the WPF side are reported through the dependency-property system rather than
        /// here.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            if ((this._propertyChanged != null))
            {
                this._propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
        
        
        
        /// <summary>
        /// Plain combine and remove, with no side effects on the implementation.
        /// </summary>
        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                this._propertyChanged = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Combine(this._propertyChanged, value)));
            }
            remove
            {
                this._propertyChanged = ((global::System.ComponentModel.PropertyChangedEventHandler)(global::System.Delegate.Remove(this._propertyChanged, value)));
            }
        }
        
        /// <summary>
        /// Handlers added to ValueChanged. ValueChanging uses the same delegate and argument types
        /// but a separate field and subscription.
        /// </summary>
        private ColorEditorPanelSelectedValueChanged _valueChanged;
        
        
        
        
        /// <summary>
        /// Converts the implementation's selected-value argument object to its public type before
        /// invoking subscribers.
        /// </summary>
        private void OnValueChanged(object sender, global::Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
        {
            this.OnValueChanged(((ColorEditorPanelSelectedValueChangedEventArgs)(global::System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args))));
        }
        
        
        
        
        
        
        
        
        
        protected virtual void OnValueChanged(ColorEditorPanelSelectedValueChangedEventArgs e)
        {
            if ((this._valueChanged != null))
            {
                this._valueChanged(this, e);
            }
        }
        
        
        
        /// <summary>
        /// Subscribes to the implementation's ValueChanged only while at least one handler is
        /// attached here.
        /// </summary>
        public event ColorEditorPanelSelectedValueChanged ValueChanged
        {
            add
            {
                ColorEditorPanelSelectedValueChanged prev = this._valueChanged;
                this._valueChanged = ((ColorEditorPanelSelectedValueChanged)(global::System.Delegate.Combine(this._valueChanged, value)));
                if (((this._valueChanged != null) 
                            && (prev == null)))
                {
                    this.Implementation.ValueChanged += this.OnValueChanged;
                }
            }
            remove
            {
                ColorEditorPanelSelectedValueChanged prev = this._valueChanged;
                this._valueChanged = ((ColorEditorPanelSelectedValueChanged)(global::System.Delegate.Remove(this._valueChanged, value)));
                if (((this._valueChanged == null) 
                            && (prev != null)))
                {
                    this.Implementation.ValueChanged -= this.OnValueChanged;
                }
            }
        }
        
        /// <summary>
        /// Handlers added to ValueChanging; kept apart from _valueChanged so each event subscribes
        /// to the implementation independently.
        /// </summary>
        private ColorEditorPanelSelectedValueChanged _valueChanging;
        
        
        
        
        /// <summary>
        /// Converts the argument object the same way OnValueChanged does, but routes it to the
        /// ValueChanging subscribers.
        /// </summary>
        private void OnValueChanging(object sender, global::Infragistics.Controls.Inputs.Implementation.ColorEditorPanelSelectedValueChangedEventArgs args)
        {
            this.OnValueChanging(((ColorEditorPanelSelectedValueChangedEventArgs)(global::System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args))));
        }
        
        
        
        
        
        
        
        
        
        protected virtual void OnValueChanging(ColorEditorPanelSelectedValueChangedEventArgs e)
        {
            if ((this._valueChanging != null))
            {
                this._valueChanging(this, e);
            }
        }
        
        
        
        /// <summary>
        /// Subscribes to the implementation's ValueChanging only while at least one handler is
        /// attached here.
        /// </summary>
        public event ColorEditorPanelSelectedValueChanged ValueChanging
        {
            add
            {
                ColorEditorPanelSelectedValueChanged prev = this._valueChanging;
                this._valueChanging = ((ColorEditorPanelSelectedValueChanged)(global::System.Delegate.Combine(this._valueChanging, value)));
                if (((this._valueChanging != null) 
                            && (prev == null)))
                {
                    this.Implementation.ValueChanging += this.OnValueChanging;
                }
            }
            remove
            {
                ColorEditorPanelSelectedValueChanged prev = this._valueChanging;
                this._valueChanging = ((ColorEditorPanelSelectedValueChanged)(global::System.Delegate.Remove(this._valueChanging, value)));
                if (((this._valueChanging == null) 
                            && (prev != null)))
                {
                    this.Implementation.ValueChanging -= this.OnValueChanging;
                }
            }
        }
        
        /// <summary>
        /// WPF can raise Loaded and Unloaded more than once as the control leaves and re-enters a
        /// tree, so OnDetached and OnAttached may each run several times.
        /// </summary>
        private void XamColorEditor_Unloaded(object sender, System.Windows.RoutedEventArgs e)
        {
            this.Implementation.OnDetached();
        }
        
        /// <summary>
        /// Tells the implementation that the control is in a loaded tree again.
        /// </summary>
        private void XamColorEditor_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            this.Implementation.OnAttached();
        }
        
        /// <summary>
        /// Passes the new rendered size to the implementation's view each time WPF reports a size
        /// change.
        /// </summary>
        private void XamInput_SizeChanged(object sender, System.Windows.SizeChangedEventArgs e)
        {
            this.Implementation.View.NotifySizeChanged(e.NewSize);
        }
        
        /// <summary>
        /// Container given to the implementation in OnCreateImplementation and hosted by
        /// RootContent once a template is applied.
        /// </summary>
        private System.Windows.Controls.Grid _contentGrid;
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// The previous RootContent's content is cleared first because WPF does not allow an
        /// element to have two parents. Without that step, a second template application would fail
        /// when the same grid is assigned to the new PART_CONTENT.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            if (this.RootContent != null)
            {
                this.RootContent.Content = null;
            }
            // The direct cast throws InvalidCastException if the template's PART_CONTENT is not a
            // ContentControl.
            this.RootContent = ((System.Windows.Controls.ContentControl)(this.GetTemplateChild("PART_CONTENT")));
            this.RootContent.Content = this._contentGrid;
        }
        
        
        /// <summary>
        /// ContentControl from the most recently applied template; OnApplyTemplate uses it to
        /// detach the grid before rehosting it.
        /// </summary>
        internal global::System.Windows.Controls.ContentControl RootContent { get; set; }
    }
}
