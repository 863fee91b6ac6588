/*
 * Exposes a Ripple implementation object as a WPF control, with every public property a dependency
 * property mirrored in both directions. A change made on the control runs a property-changed
 * callback that writes the value into the implementation through SetInnerProperty, which marks the
 * property as being set so the implementation's echo is ignored. A change made in the
 * implementation arrives at OnImplementation_PropertyChangedImpl, is copied onto the matching
 * dependency property and is raised again through the control's own PropertyChanged event. The
 * implementation draws into a Grid supplied at construction, and OnApplyTemplate places that Grid
 * into the template's PART_CONTENT.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics;
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Inputs.Implementation;

namespace Infragistics.Controls.Inputs
{
    public class XamRipple : Control, INotifyPropertyChanged, IWidgetExternalObject
    {
        /// <summary>
        /// The constructor links this object back to the control through ExternalObject, and
        /// IWidgetExternalObject.InternalObject returns it, so each side can reach the other.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.Ripple _implementation;

        /// <summary>
        /// Name of the property SetInnerProperty is currently writing into the implementation, or
        /// null. Notifications for that name are dropped, so a value set from the control is not
        /// copied back onto it.
        /// </summary>
        protected string _innerPropertyBeingSet;

        /// <summary>
        /// Backing delegate for the PropertyChanged event, which has explicit accessors.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;

        /// <summary>
        /// Container given to the implementation at construction and shown through PART_CONTENT
        /// once a template is applied.
        /// </summary>
        private Grid _contentGrid;

        
        public XamRipple()
            : this(new Infragistics.Controls.Inputs.Implementation.Ripple())
        {

        }

        internal XamRipple(Infragistics.Controls.Inputs.Implementation.Ripple impl)
        {
            
            _implementation = impl;
            // Gives the implementation its reference back to this control before any notification
            // is wired up.
            this._implementation.ExternalObject = this;
            INotifyPropertyChanged implementation_INotifyPropertyChanged = this._implementation;
            if (implementation_INotifyPropertyChanged != null)
            {
                // Implementation changes are routed through the echo filter in
                // OnImplementation_PropertyChangedImpl rather than straight to
                // OnImplementation_PropertyChanged.
                implementation_INotifyPropertyChanged.PropertyChanged += new PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
            
// Runs last, once the implementation reference and the notification handler are both in place.
OnCreateImplementation();
            }
    

        /// <summary>
        /// Read-only: only holders of the key can set it, which OnImplementation_PropertyChanged
        /// does whenever the implementation reports ActualHoverColor. Until the first report, the
        /// value is Ripple.DefaultHoverColor.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHoverColorPropertyKey = Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualHoverColor", typeof(Brush), typeof(XamRipple), Ripple.DefaultHoverColor, null);

        public static readonly DependencyProperty ActualHoverColorProperty = XamRipple.ActualHoverColorPropertyKey.DependencyProperty;

        public Brush ActualHoverColor
        {
            get
            {
                return (Brush)this.GetValue(XamRipple.ActualHoverColorProperty);
            }
            private set
            {
                this.SetValue(XamRipple.ActualHoverColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only in the same way as ActualHoverColor, starting from Ripple.DefaultRippleColor.
        /// </summary>
        private static readonly DependencyPropertyKey ActualRippleColorPropertyKey = Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualRippleColor", typeof(Brush), typeof(XamRipple), Ripple.DefaultRippleColor, null);

        public static readonly DependencyProperty ActualRippleColorProperty = XamRipple.ActualRippleColorPropertyKey.DependencyProperty;

        public Brush ActualRippleColor
        {
            get
            {
                return (Brush)this.GetValue(XamRipple.ActualRippleColorProperty);
            }
            private set
            {
                this.SetValue(XamRipple.ActualRippleColorPropertyKey, value);
            }
        }

        /// <summary>
        /// A change callback runs only when the effective value changes, so the default null is
        /// never pushed into the implementation at construction; the implementation keeps its own
        /// value until this property is set. The same holds for each writable property below.
        /// </summary>
        public static readonly DependencyProperty EventSourceProperty = Infragistics.DependencyPropertyUtilities.Register("EventSource", typeof(object), typeof(XamRipple), null, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.EventSource = v;
                }, "EventSource");
            });


        public object EventSource
        {
            get
            {
                return this.GetValue(XamRipple.EventSourceProperty);
                }
            set
            {
                this.SetValue(XamRipple.EventSourceProperty, value);
                }
            }

        public static readonly DependencyProperty HoverColorProperty = Infragistics.DependencyPropertyUtilities.Register("HoverColor", typeof(Brush), typeof(XamRipple), null, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.HoverColor = (Brush)v;
                }, "HoverColor");
            });


        public Brush HoverColor
        {
            get
            {
                return (Brush)this.GetValue(XamRipple.HoverColorProperty);
                }
            set
            {
                this.SetValue(XamRipple.HoverColorProperty, value);
                }
            }

        internal Infragistics.Controls.Inputs.Implementation.Ripple Implementation
        {
            get
            {
                return this._implementation;
            }
        }

        public static readonly DependencyProperty IsCenteredProperty = Infragistics.DependencyPropertyUtilities.Register("IsCentered", typeof(bool), typeof(XamRipple), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.IsCentered = (bool)v;
                }, "IsCentered");
            });


        public bool IsCentered
        {
            get
            {
                return (bool)this.GetValue(XamRipple.IsCenteredProperty);
                }
            set
            {
                this.SetValue(XamRipple.IsCenteredProperty, value);
                }
            }

        public static readonly DependencyProperty IsDisabledProperty = Infragistics.DependencyPropertyUtilities.Register("IsDisabled", typeof(bool), typeof(XamRipple), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.IsDisabled = (bool)v;
                }, "IsDisabled");
            });


        public bool IsDisabled
        {
            get
            {
                return (bool)this.GetValue(XamRipple.IsDisabledProperty);
                }
            set
            {
                this.SetValue(XamRipple.IsDisabledProperty, value);
                }
            }

        public static readonly DependencyProperty IsHoverEnabledProperty = Infragistics.DependencyPropertyUtilities.Register("IsHoverEnabled", typeof(bool), typeof(XamRipple), false, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.IsHoverEnabled = (bool)v;
                }, "IsHoverEnabled");
            });


        public bool IsHoverEnabled
        {
            get
            {
                return (bool)this.GetValue(XamRipple.IsHoverEnabledProperty);
                }
            set
            {
                this.SetValue(XamRipple.IsHoverEnabledProperty, value);
                }
            }

        /// <summary>
        /// Explicit interface member returning the implementation, the reverse of the
        /// ExternalObject link set in the constructor.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get
            {
                return this.Implementation;
            }
        }

        public static readonly DependencyProperty RippleColorProperty = Infragistics.DependencyPropertyUtilities.Register("RippleColor", typeof(Brush), typeof(XamRipple), null, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.RippleColor = (Brush)v;
                }, "RippleColor");
            });


        public Brush RippleColor
        {
            get
            {
                return (Brush)this.GetValue(XamRipple.RippleColorProperty);
                }
            set
            {
                this.SetValue(XamRipple.RippleColorProperty, value);
                }
            }

        /// <summary>
        /// Defaults to 600.0 on the control side only; as with the other defaults, this value is
        /// not written into the implementation unless the property changes.
        /// </summary>
        public static readonly DependencyProperty RippleDurationProperty = Infragistics.DependencyPropertyUtilities.Register("RippleDuration", typeof(double), typeof(XamRipple), 600.0, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            
XamRipple.SetInnerProperty<XamRipple>((XamRipple)(object)d, e.NewValue, delegate(XamRipple c, object v)
            {
                c.Implementation.RippleDuration = (double)v;
                }, "RippleDuration");
            });


        public double RippleDuration
        {
            get
            {
                return (double)this.GetValue(XamRipple.RippleDurationProperty);
                }
            set
            {
                this.SetValue(XamRipple.RippleDurationProperty, value);
                }
            }

        public string ExportSerializedVisualModel()
        {
            return this.Implementation.ExportSerializedVisualModel();
        }

        /// <summary>
        /// Both export calls defer entirely to the implementation.
        /// </summary>
        public RippleVisualModelExport ExportVisualModel()
        {
            return this.Implementation.ExportVisualModel();
        }

        public void OnAttachedToUI()
        {
            // Lifecycle calls forwarded to the implementation; nothing in this class calls them
            // itself.
            this.Implementation.OnAttachedToUI();
        }

        private void OnCreateImplementation()
        {
            // The control's default style is looked up under the XamRipple type, and the new grid
            // becomes the implementation's container.
            this.DefaultStyleKey = typeof(XamRipple);
            this.SizeChanged += new SizeChangedEventHandler(this.XamRipple_SizeChanged);
            this._contentGrid = new Grid();
            this.Implementation.ProvideContainer(this._contentGrid);
        }

        public void OnDetachedFromUI()
        {
            this.Implementation.OnDetachedFromUI();
        }

        /// <summary>
        /// Drops a notification whose name equals the property SetInnerProperty is writing, so a
        /// value flowing from a dependency property into the implementation does not bounce back
        /// through SetCurrentValue. Other names pass through, including names the implementation
        /// changes as a side effect.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            if (!(this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet))
            {
                this.OnImplementation_PropertyChanged(e.PropertyName);
            }
        }

        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // A null or empty name refreshes all nine properties, a known name refreshes just that
            // one, and any other name changes nothing here. Writable properties use
            // SetCurrentValue, so a binding or local value on them stays the value source.
            if (string.IsNullOrEmpty(propertyName))
            {
                // Read-only properties can only be written through their DependencyPropertyKey
                // with SetValue.
                this.SetValue(XamRipple.ActualHoverColorPropertyKey, this.Implementation.ActualHoverColor);
                this.SetValue(XamRipple.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                // Each SetCurrentValue that changes a value runs that property's callback, which
                // writes the same value back into the implementation under SetInnerProperty's
                // guard.
                this.SetCurrentValue(XamRipple.EventSourceProperty, this.Implementation.EventSource);
                this.SetCurrentValue(XamRipple.HoverColorProperty, this.Implementation.HoverColor);
                this.SetCurrentValue(XamRipple.IsCenteredProperty, this.Implementation.IsCentered);
                this.SetCurrentValue(XamRipple.IsDisabledProperty, this.Implementation.IsDisabled);
                this.SetCurrentValue(XamRipple.IsHoverEnabledProperty, this.Implementation.IsHoverEnabled);
                this.SetCurrentValue(XamRipple.RippleColorProperty, this.Implementation.RippleColor);
                this.SetCurrentValue(XamRipple.RippleDurationProperty, this.Implementation.RippleDuration);
            }
            else
            {
                if (propertyName == "ActualHoverColor")
                {
                    this.SetValue(XamRipple.ActualHoverColorPropertyKey, this.Implementation.ActualHoverColor);
                }
                else
                {
                    if (propertyName == "ActualRippleColor")
                    {
                        this.SetValue(XamRipple.ActualRippleColorPropertyKey, this.Implementation.ActualRippleColor);
                    }
                    else
                    {
                        if (propertyName == "EventSource")
                        {
                            this.SetCurrentValue(XamRipple.EventSourceProperty, this.Implementation.EventSource);
                        }
                        else
                        {
                            if (propertyName == "HoverColor")
                            {
                                this.SetCurrentValue(XamRipple.HoverColorProperty, this.Implementation.HoverColor);
                            }
                            else
                            {
                                if (propertyName == "IsCentered")
                                {
                                    this.SetCurrentValue(XamRipple.IsCenteredProperty, this.Implementation.IsCentered);
                                }
                                else
                                {
                                    if (propertyName == "IsDisabled")
                                    {
                                        this.SetCurrentValue(XamRipple.IsDisabledProperty, this.Implementation.IsDisabled);
                                    }
                                    else
                                    {
                                        if (propertyName == "IsHoverEnabled")
                                        {
                                            this.SetCurrentValue(XamRipple.IsHoverEnabledProperty, this.Implementation.IsHoverEnabled);
                                        }
                                        else
                                        {
                                            if (propertyName == "RippleColor")
                                            {
                                                this.SetCurrentValue(XamRipple.RippleColorProperty, this.Implementation.RippleColor);
                                            }
                                            else
                                            {
                                                if (propertyName == "RippleDuration")
                                                {
                                                    this.SetCurrentValue(XamRipple.RippleDurationProperty, this.Implementation.RippleDuration);
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            // An empty name is forwarded as "", which binding clients treat as all properties
            // changed; a name outside the nine is not raised again.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.OnPropertyChanged("");
            }
            else
            {
                if (propertyName == "ActualHoverColor" || propertyName == "ActualRippleColor" || propertyName == "EventSource" || propertyName == "HoverColor" || propertyName == "IsCentered" || propertyName == "IsDisabled" || propertyName == "IsHoverEnabled" || propertyName == "RippleColor" || propertyName == "RippleDuration")
                {
                    this.OnPropertyChanged(propertyName);
                }
            }
        }

        public void ProvideContainer(object container)
        {
            // Lets a caller hand the implementation a different container than the Grid supplied
            // at construction; OnApplyTemplate still places that Grid in PART_CONTENT.
            this.Implementation.ProvideContainer(container);
        }

        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
            where T : XamRipple
        {
            // The previous mark is saved and restored in finally, even when the setter throws, so
            // nested sets unwind in order. Example: if pushing HoverColor makes the implementation
            // report IsDisabled, the IsDisabled callback marks "IsDisabled" for its own call, and
            // the mark returns to "HoverColor" afterwards.
            string value_innerPropertyBeingSet = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = value_innerPropertyBeingSet;
            }
        }

        protected virtual void OnPropertyChanged(string propertyName)
        {
            // The handler is copied to a local first, so an unsubscribe between the null check and
            // the call cannot leave a null delegate to invoke.
            PropertyChangedEventHandler value_propertyChanged = this._propertyChanged;
            if (value_propertyChanged != null)
            {
                value_propertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        public event PropertyChangedEventHandler PropertyChanged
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

        private void XamRipple_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The grid is detached from the previous template's presenter first, since a WPF
            // element can have only one parent. The template must supply a ContentControl named
            // PART_CONTENT, or the assignment below throws.
            if (this.RootContent != null)
                this.RootContent.Content = null;
            this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            this.RootContent.Content = this._contentGrid;
        }

        /// <summary>
        /// Presenter from the current template; it is kept so the grid can be detached when the
        /// template is replaced.
        /// </summary>
        internal ContentControl RootContent { get; set; }
    }
}
